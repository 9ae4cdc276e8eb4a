Imports DalleNex
Imports Xunit

''' <summary>
''' The company settings (MTACENT) and data version (MTAVER) tables as the DRANOVAN adapter reads
''' them, and the library's unlock check.
''' </summary>
Public Class CompanyTableTests

    <Fact>
    Public Sub CompanySettingsAreReadBackFromTheCompanyFile()
        ' Each test gets its own folder from TempFolder, so the table files made here never meet
        ' those of another test and are deleted when the Using block ends.
        Using folder As New TempFolder
            Assert.True(New ISAMFile().Create(folder.Path))
            Dim cent As IMTACENT = New MTACENT()
            cent.Open(folder.Path)
            cent.sName = "Harbour Tools Ltd"
            cent.sCoVatNum = "GB123456789"
            cent.lNextBatch = 412
            cent.iCountryCode = 44
            cent.sUseVAT = "Y"
            cent.sAddr(2) = "Quay Street"
            ' The financial period start is a two-index slot, year then period; only this one slot
            ' is set, and the same slot is checked after reopening.
            cent.dFinPerSt(elvaLixYear.acCurrentYear, elvaLixPeriod.acPeriod3) = 45000
            Assert.True(cent.Insert())
            cent.Close()

            Dim read As IMTACENT = New MTACENT()
            ' Opening read-only makes the later Update fail: the wrapper throws
            ' InvalidOperationException and GetLastError then gives 46.
            read.Open(folder.Path, "", btrOpen.ReadOnly)
            Assert.True(read.FindFirst(btrLock.None))
            Assert.Equal("Harbour Tools Ltd", read.sName)
            Assert.Equal("GB123456789", read.sCoVatNum)
            Assert.Equal(412, read.lNextBatch)
            Assert.Equal(44S, read.iCountryCode)
            Assert.Equal("Quay Street", read.sAddr(2))
            Assert.Equal(45000, read.dFinPerSt(elvaLixYear.acCurrentYear, elvaLixPeriod.acPeriod3))
            ' sConsolidated is never set before the insert, so it comes back as an empty string
            ' rather than Nothing.
            Assert.Equal("", read.sConsolidated)
            Assert.True(read.RecordLengthIsValid())
            read.sName = "Renamed"
            Assert.Throws(Of InvalidOperationException)(Function() read.Update())
            Assert.Equal(46, read.GetLastError())
            read.Close()
        End Using
    End Sub

    <Fact>
    Public Sub DataVersionIsReadFromTheVersionFile()
        Using folder As New TempFolder
            Assert.True(New MTAVERFile().Create(folder.Path))
            Dim ver As IMTAVER = New MTAVER()
            ver.Open(folder.Path)
            ver.sKey = "VER"
            ver.sVer = "27.1"
            ver.iMajorVer = 27
            Assert.True(ver.Insert())
            ver.Close()

            Dim read As IMTAVER = New MTAVER()
            read.Open(folder.Path)
            read.SearchByKey("VER")
            Assert.True(read.FindExact())
            Assert.Equal("27.1", read.sVer)
            Assert.Equal(27S, read.iMajorVer)
            read.Close()
        End Using
    End Sub

    <Fact>
    Public Sub UnlockRefusesTheKeyTheAdapterPasses()
        ' Unlock throws UnauthorizedAccessException both for the key given here and for Nothing,
        ' with a message containing "could not be unlocked".
        Dim ex = Assert.Throws(Of UnauthorizedAccessException)(Sub() DBLibrary.Unlock("{TASDBLIB-UNLOCK-KEY-PLACEHOLDER}"))
        Assert.Contains("could not be unlocked", ex.Message)
        Assert.Throws(Of UnauthorizedAccessException)(Sub() DBLibrary.Unlock(Nothing))
    End Sub

End Class
