Imports DalleNex
Imports Xunit

''' <summary>
''' The table operations through MTAVATRT, the VAT returns table the DRANOVAN adapter reads, on
''' files of the Btrieve stand-in made by each test.
''' </summary>
Public Class VatReturnTableTests

    ''' <summary>
    ''' Creates the VAT returns file in the test's folder and returns a wrapper already open on it;
    ''' Create must come first, since Open on a folder without the file throws.
    ''' </summary>
    Private Shared Function NewTable(ByVal folder As TempFolder) As IMTAVATRT
        Assert.True(New MTAVATRTFile().Create(folder.Path))
        Dim t As IMTAVATRT = New MTAVATRT()
        t.Open(folder.Path)
        Return t
    End Function

    ''' <summary>
    ''' Derives the fields the tests read back from the id alone: start date 45000+id, end date
    ''' 45090+id and box n worth id*100+n+0.25, so id 1 box 9 is 109.25 and id 7 box 7 is 707.25.
    ''' </summary>
    Private Shared Sub Add(ByVal t As IMTAVATRT, ByVal id As Integer, ByVal refNum As String, Optional ByVal cancelled As String = "N")
        t.lRecordId = id
        t.sRefNum = refNum
        t.sVATCancelled = cancelled
        t.dStartDate = 45000 + id
        t.dEndDate = 45090 + id
        For box As Integer = 1 To 9
            t.cVATValuesSubmitted(box) = id * 100 + box + 0.25D
        Next
        Assert.True(t.Insert())
    End Sub

    <Fact>
    Public Sub ReturnsAreReadInKeyOrderForwardAndBack()
        Using folder As New TempFolder
            Dim t As IMTAVATRT = NewTable(folder)
            Add(t, 1, "VAT-B")
            Add(t, 2, "VAT-A")
            Add(t, 3, "VAT-C")
            t.Close()

            Dim r As IMTAVATRT = New MTAVATRT()
            r.Open(folder.Path)
            ' An empty key 1 search followed by FindFirst walks the returns in reference order, so
            ' VAT-A (id 2) comes before VAT-B (id 1) although it was inserted later; FindNext past
            ' the last one returns False and leaves status 9.
            r.SearchByKey1(String.Empty)
            Dim seen As New List(Of String)
            Dim found As Boolean = r.FindFirst()
            While found
                seen.Add(r.sRefNum)
                found = r.FindNext()
            End While
            Assert.Equal({"VAT-A", "VAT-B", "VAT-C"}, seen)
            Assert.Equal(9, r.GetLastError())

            Assert.True(r.FindLast())
            Assert.Equal("VAT-C", r.sRefNum)
            ' Going back from VAT-C reaches VAT-B, which is id 1, hence start date 45001 and box 9
            ' of 109.25; one more step gives VAT-A, and the step before the first returns False.
            Assert.True(r.FindPrevious())
            Assert.Equal("VAT-B", r.sRefNum)
            Assert.Equal(45001, r.dStartDate)
            Assert.Equal(109.25D, r.cVATValuesSubmitted(9))
            Assert.True(r.FindPrevious())
            Assert.False(r.FindPrevious())
            Assert.True(r.Close())
        End Using
    End Sub

    <Theory>
    <InlineData("FindExact", 30, True, 30)>
    <InlineData("FindExact", 25, False, 0)>
    <InlineData("FindNearest", 25, True, 30)>
    <InlineData("FindNearest", 55, False, 0)>
    <InlineData("FindLessThan", 30, True, 20)>
    <InlineData("FindLessOrEqual", 30, True, 30)>
    <InlineData("FindLessOrEqual", 25, True, 20)>
    <InlineData("FindLessThan", 10, False, 0)>
    Public Sub FindByKeyValue(ByVal find As String, ByVal id As Integer, ByVal expected As Boolean, ByVal foundId As Integer)
        Using folder As New TempFolder
            Dim t As IMTAVATRT = NewTable(folder)
            ' Ids go in out of order; a search of 25 has no exact match, so FindNearest takes the
            ' next id up, 30, and FindLessOrEqual the next down, 20, while 55 and 10 have nothing
            ' beyond them.
            For Each n As Integer In {40, 10, 30, 20, 50}
                Add(t, n, "R" & n)
            Next
            t.SearchByKey0(id)
            ' CallByName invokes the find method named in the case with btrLock.None, so one
            ' theory covers four find kinds; a failed find may leave status 4 or 9.
            Dim result As Boolean = CallByName(t, find, CallType.Method, btrLock.None)
            Assert.Equal(expected, result)
            If expected Then
                Assert.Equal(foundId, t.lRecordId)
                Assert.Equal("R" & foundId, t.sRefNum)
            Else
                Assert.Contains(t.GetLastError(), {4, 9})
            End If
        End Using
    End Sub

    <Fact>
    Public Sub SearchByTwoFieldKeyFindsTheMatchingReturn()
        Using folder As New TempFolder
            Dim t As IMTAVATRT = NewTable(folder)
            Add(t, 1, "Q1", "Y")
            Add(t, 2, "Q1", "N")
            ' Both returns share reference Q1 and differ only in the cancelled flag, so the
            ' two-field search must match both fields; the named form with flag X finds neither.
            t.SearchByKey2("Q1", "N")
            Assert.True(t.FindExact())
            Assert.Equal(2, t.lRecordId)
            t.SearchByRefNumVATCancelled("Q1", "X")
            Assert.False(t.FindExact())
        End Using
    End Sub

    <Fact>
    Public Sub UpdateChangesTheStoredRecord()
        Using folder As New TempFolder
            Dim t As IMTAVATRT = NewTable(folder)
            Add(t, 1, "A")
            Add(t, 2, "B")
            t.SearchByKey0(2)
            Assert.True(t.FindExact())
            t.sNotes = "filed late"
            t.dDateFiled = 45200
            t.cVATValuesSubmitted(5) = -12.5D
            Assert.True(t.Update())
            t.Close()

            Dim r As IMTAVATRT = New MTAVATRT()
            r.Open(folder.Path)
            r.SearchByKey0(2)
            Assert.True(r.FindExact())
            Assert.Equal("filed late", r.sNotes)
            Assert.Equal(45200, r.dDateFiled)
            Assert.Equal(-12.5D, r.cVATValuesSubmitted(5))
            ' The count staying at 2 shows that Update rewrote the found record instead of adding
            ' one.
            Assert.Equal(2, r.Count)
            r.Close()
        End Using
    End Sub

    <Fact>
    Public Sub DuplicateKeyZeroIsRefusedOtherKeysTakeDuplicates()
        Using folder As New TempFolder
            Dim t As IMTAVATRT = NewTable(folder)
            Add(t, 1, "SAME")
            Add(t, 2, "SAME")
            ' Two returns with the same reference insert fine, but reusing record id 1 throws
            ' InvalidOperationException with a message starting _5_, sets status 5 and leaves two
            ' records.
            t.lRecordId = 1
            Dim ex = Assert.Throws(Of InvalidOperationException)(Function() t.Insert())
            Assert.StartsWith("_5_", ex.Message)
            Assert.Equal(5, t.GetLastError())
            Assert.Equal(2, t.Count)
        End Using
    End Sub

    <Fact>
    Public Sub KeyZeroThatBeginsALongerKeyTakesDuplicates()
        Using folder As New TempFolder
            Assert.True(New DTASOHD().Create(folder.Path))
            Dim orders As IMTASOHD = New MTASOHD()
            orders.Open(folder.Path)
            ' Two orders share the customer code and differ in order number; both inserts succeed
            ' and the count is 2.
            For Each order As Integer In {1, 2}
                orders.sCCode = "CUST01"
                orders.lSONum = order
                Assert.True(orders.Insert())
            Next
            Assert.Equal(2, orders.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ZapEmptiesTheTableAndKeepsTheBuffer()
        Using folder As New TempFolder
            Dim t As IMTAVATRT = NewTable(folder)
            Add(t, 1, "A")
            Add(t, 2, "B")
            Assert.True(t.Zap())
            Assert.Equal(0, t.Count)
            ' Zap leaves the buffer holding the last record written, B, while FindFirst on the now
            ' empty table returns False with status 9.
            Assert.Equal("B", t.sRefNum)
            Assert.False(t.FindFirst())
            Assert.Equal(9, t.GetLastError())
        End Using
    End Sub

    <Fact>
    Public Sub CloneCarriesTheRecordAndInsertsIntoAnotherTable()
        Using folder As New TempFolder, other As New TempFolder
            Dim t As IMTAVATRT = NewTable(folder)
            Add(t, 7, "SEVEN")
            Dim copy As MTAVATRT = CType(t.Clone(), MTAVATRT)
            ' The clone starts with the same CRC as the source, and changing one field in the copy
            ' changes its CRC; InsertFromSimilarTable then writes the changed copy into the table
            ' in the other folder.
            Assert.Equal(t.CRC(), copy.CRC())
            Assert.Equal(707.25D, copy.cVATValuesSubmitted(7))
            copy.sNotes = "changed"
            Assert.NotEqual(t.CRC(), copy.CRC())

            Dim target As IMTAVATRT = NewTable(other)
            Assert.True(target.InsertFromSimilarTable(copy))
            target.SearchByKey1("SEVEN")
            Assert.True(target.FindExact())
            Assert.Equal("changed", target.sNotes)
            Assert.True(target.RecordLengthIsValid())
        End Using
    End Sub

    <Fact>
    Public Sub RecordLengthCheckSpotsAFileOfAnotherLayout()
        Using folder As New TempFolder
            Assert.True(New MTAVERFile().Create(folder.Path))
            Dim t As IMTAVATRT = New MTAVATRT()
            ' Opening the version file through the VAT returns wrapper succeeds; only
            ' RecordLengthIsValid shows that the record length does not match.
            t.Open(folder.Path, "MTAVER.B")
            Assert.False(t.RecordLengthIsValid())
        End Using
    End Sub

    <Fact>
    Public Sub ReIndexKeepsTheRecords()
        Using folder As New TempFolder
            Dim t As IMTAVATRT = NewTable(folder)
            Add(t, 2, "B")
            Add(t, 1, "A")
            Assert.True(t.ReIndex())
            Assert.Equal(2, t.Count)
            ' With no search set, FindFirst after ReIndex returns id 1, although it was inserted
            ' second.
            Assert.True(t.FindFirst())
            Assert.Equal(1, t.lRecordId)
        End Using
    End Sub

    <Fact>
    Public Sub OpeningAMissingFileThrowsAndCloseCopes()
        Using folder As New TempFolder
            Dim t As IMTAVATRT = New MTAVATRT()
            ' No Create was called, so Open throws with a message starting _12_OPEN_, and Close on
            ' the wrapper that never opened returns False instead of throwing.
            Dim ex = Assert.Throws(Of InvalidOperationException)(Function() t.Open(folder.Path))
            Assert.StartsWith("_12_OPEN_", ex.Message)
            Assert.False(t.Close())
        End Using
    End Sub

End Class
