Imports System.Reflection
Imports DalleNex
Imports Xunit

''' <summary>
''' One insert and keyed read through wrappers of other engine styles, each over the shared
''' engine and record bases: typed search overloads, short member names, two-index amounts and
''' record setters that only hand the record over.
''' </summary>
Public Class WrapperStyleTests

    <Fact>
    Public Sub ChartOfAccountsKeepsTwoIndexAmountsAndFindsBySecondKey()
        Using folder As New TempFolder
            Assert.True(New BTI_SRV_COA().Create(folder.Path))
            Dim coa As IMTACOA = New MTACOA()
            coa.Open(folder.Path)
            ' Accounts 4000 and 1200 are inserted in that order, with amount slot (1, 12) set to
            ' the account divided by 8, so account 4000 holds 500.
            For Each acct As Integer In {4000, 1200}
                coa.lUniqueID = acct
                coa.sCat = "S"
                coa.lNLAcct = acct
                coa.sNLDept = "D1"
                coa.cAmt(1, 12) = acct / 8D
                Assert.True(coa.Insert())
            Next
            coa.SearchByNLAcct(4000)
            Assert.True(coa.FindExact())
            Assert.Equal(500D, coa.cAmt(1, 12))
            ' Searching key 4 from department D1 and zero with FindNearest reaches account 1200,
            ' the lower of the two, although it was inserted second.
            coa.SearchByKey4("D1", 0)
            Assert.True(coa.FindNearest())
            Assert.Equal(1200, coa.lNLAcct)
        End Using
    End Sub

    <Fact>
    Public Sub PaymentsFindByTypedSearchOverloads()
        Using folder As New TempFolder
            Assert.True(New MTAPMTTable().Create(folder.Path))
            Dim pmt As IMTAPMT = New MTAPMT()
            pmt.Open(folder.Path)
            For line As Short = 1 To 3
                pmt.lNLAcct = 1200
                pmt.lBatch = 90 + line
                pmt.iLine = line
                pmt.lAllocto = 7 - line
                Assert.True(pmt.Insert())
            Next
            pmt.SearchByKey2(5)
            Assert.True(pmt.FindExact())
            Assert.Equal(2S, pmt.iLine)
            pmt.SearchByKey0(1200, 93, 3)
            Assert.True(pmt.FindExact())
            Assert.Equal(4, pmt.lAllocto)
        End Using
    End Sub

    <Fact>
    Public Sub OrderWorkFileUsesItsShortNamedEngine()
        Using folder As New TempFolder
            Assert.True(New ak().Create(folder.Path))
            Dim w As IMTW541 = New MTW541()
            w.Open(folder.Path)
            w.sCCode = "C1"
            w.lSONum = 11
            w.dSODate = 45010
            Assert.True(w.Insert())
            w.sCCode = "C2"
            w.lSONum = 12
            w.dSODate = 45001
            Assert.True(w.Insert())
            ' Order dates are 45010 for order 11 and 45001 for order 12; FindNearest from 45005
            ' gives the later date, order 11, and FindPrevious gives the earlier one, customer C2.
            w.SearchByKey3(45005, 0)
            Assert.True(w.FindNearest())
            Assert.Equal(11, w.lSONum)
            Assert.True(w.FindPrevious())
            Assert.Equal("C2", w.sCCode)
        End Using
    End Sub

    <Fact>
    Public Sub RecordHandOverDoesNotInsertByItself()
        Using folder As New TempFolder
            Assert.True(New MTACFLOWData().Create(folder.Path))
            Dim flow As IMTACFLOW = New MTACFLOW()
            flow.Open(folder.Path)
            flow.lUniqueID = 1
            flow.sCode = "X"
            Assert.True(flow.Insert())
            ' A count of 1 after one Insert shows that only that call wrote a record; FindNearest
            ' from code X and due date 0 then reaches it.
            Assert.Equal(1, flow.Count)
            flow.SearchByCodeDueDate("X", 0)
            Assert.True(flow.FindNearest())
            Assert.Equal(1, flow.lUniqueID)
        End Using
    End Sub

    <Fact>
    Public Sub EveryTableWrapperInsertsReadsBackUpdatesAndZaps()
        Dim failures As New List(Of String)
        Dim wrappers = GetType(MTAVER).Assembly.GetTypes().Where(Function(x) x.IsClass AndAlso x.Namespace = "DalleNex" AndAlso x.GetInterface("I" & x.Name) IsNot Nothing).ToList()
        Assert.Equal(127, wrappers.Count)
        For Each t As Type In wrappers
            Using folder As New TempFolder
                Try
                    Dim w As Object = Activator.CreateInstance(t)
                    ' The engine that makes the file is taken as the first non-public instance
                    ' field whose value has a Create method; the calls go through Object with late
                    ' binding, since the types differ from wrapper to wrapper.
                    Dim engine As Object = t.GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).Select(Function(f) f.GetValue(w)).First(Function(v) v IsNot Nothing AndAlso v.GetType().GetMethod("Create") IsNot Nothing)
                    Assert.True(engine.Create(folder.Path))
                    Assert.True(w.Open(folder.Path))
                    Assert.True(w.Insert())
                    Assert.True(w.FindFirst())
                    Assert.Equal(1, w.Count)
                    Assert.True(w.RecordLengthIsValid())
                    Assert.True(w.Update())
                    Assert.True(w.Zap())
                    Assert.Equal(0, w.Count)
                    Assert.True(w.Close())
                Catch ex As Exception
                    ' Failures are collected rather than thrown, so one run reports every wrapper
                    ' that fails, each with its name.
                    failures.Add(t.Name & ": " & ex.Message)
                End Try
            End Using
        Next
        Assert.Empty(failures)
    End Sub

End Class
