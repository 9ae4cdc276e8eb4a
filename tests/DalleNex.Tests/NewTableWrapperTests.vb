Imports DalleNex
Imports Xunit

''' <summary>
''' The wrappers written for the tables that had only interfaces, in the MTAVER style over a
''' ClassBufferFile engine and a clsXXX record: keyed reads through the named searches, keys on
''' Single and Currency fields, and amounts indexed by year and period.
''' </summary>
Public Class NewTableWrapperTests

    <Fact>
    Public Sub VatEntryIsFoundBackByItsNamedKeys()
        Using folder As New TempFolder
            Assert.True(New MTAVATFile().Create(folder.Path))
            Dim vat As IMTAVAT = New MTAVAT()
            vat.Open(folder.Path)
            ' Two entries, batches 31 and 32, each hold a VAT amount of batch plus 0.5 in slot 1,
            ' so batch 32 stores 32.5 under VAT number FR32.
            For Each batch As Integer In {31, 32}
                vat.lBatch = batch
                vat.sYEN = "Y"
                vat.sCountry = "FR"
                vat.sVATNum = "FR" & batch
                vat.cVATAmt(1) = batch + 0.5D
                vat.sngVatRate(1) = 0.2F
                Assert.True(vat.Insert())
            Next
            Assert.True(vat.Close())

            Dim read As IMTAVAT = New MTAVAT()
            read.Open(folder.Path)
            ' The three-field search finds batch 32 by year flag, country and VAT number, and a
            ' later SearchByBatch replaces this search.
            read.SearchByYENCountryVATNum("Y", "FR", "FR32")
            Assert.True(read.FindExact())
            Assert.Equal(32, read.lBatch)
            Assert.Equal(32.5D, read.cVATAmt(1))
            Assert.Equal(0.2F, read.sngVatRate(1))
            read.SearchByBatch(31)
            Assert.True(read.FindExact())
            Assert.Equal("FR31", read.sVATNum)
            ' Batch 33 was never inserted, so FindExact returns False and GetLastError gives 4.
            read.SearchByBatch(33)
            Assert.False(read.FindExact())
            Assert.Equal(4, read.GetLastError())
        End Using
    End Sub

    <Fact>
    Public Sub ProductTotalsAreOrderedBySingleAndCurrencyKeys()
        Using folder As New TempFolder
            Assert.True(New MTAPRTOPFile().Create(folder.Path))
            Dim tops As IMTAPRTOP = New MTAPRTOP()
            tops.Open(folder.Path)
            ' Quantities 2.5, -1.0 and 10.0 and values 10, -250.75 and 3 check that negative
            ' Single and Currency numbers sort below positive ones in their keys.
            For Each row In {Tuple.Create("P1", 2.5F, 10D), Tuple.Create("P2", -1.0F, -250.75D), Tuple.Create("P3", 10.0F, 3D)}
                tops.sPRCode = row.Item1
                tops.sngYTDQty = row.Item2
                tops.cYTDValue = row.Item3
                Assert.True(tops.Insert())
            Next
            ' FindNearest from 0.0 lands on the smallest quantity not below it, 2.5 (P1), and
            ' stepping back gives -1.0 (P2); FindLessThan from 5 gives 3 (P3), and the one before
            ' it is -250.75.
            tops.SearchByngYTDQty(0.0F)
            Assert.True(tops.FindNearest())
            Assert.Equal("P1", tops.sPRCode)
            Assert.True(tops.FindPrevious())
            Assert.Equal("P2", tops.sPRCode)
            tops.SearchByYTDValue(5D)
            Assert.True(tops.FindLessThan())
            Assert.Equal("P3", tops.sPRCode)
            Assert.True(tops.FindPrevious())
            Assert.Equal(-250.75D, tops.cYTDValue)
        End Using
    End Sub

    <Fact>
    Public Sub PeriodFiguresKeepTheirYearAndPeriodSlots()
        Using folder As New TempFolder
            Assert.True(New MTAPRODFile().Create(folder.Path))
            Dim prod As IMTAPROD = New MTAPROD()
            prod.Open(folder.Path)
            prod.sCategory = "TOOLS"
            prod.sCode = "HAMMER"
            ' Amounts are indexed by year then period; only two slots are set, so the same period
            ' in the current year reads back as zero, which shows the slots are kept apart.
            prod.cSales(elvaLixYear.ac1YearPast, elvaLixPeriod.acPeriod3) = 12.5D
            prod.sngQtyIn(elvaLixYear.acCurrentYear, elvaLixPeriod.acPeriodTotal) = 4.0F
            Assert.True(prod.Insert())
            Assert.True(prod.Close())

            Dim read As IMTAPROD = New MTAPROD()
            read.Open(folder.Path)
            read.SearchByCode("HAMMER")
            Assert.True(read.FindExact())
            ' RecordLengthIsValid confirms that the file written through this wrapper matches its
            ' record layout.
            Assert.True(read.RecordLengthIsValid())
            Assert.Equal(12.5D, read.cSales(elvaLixYear.ac1YearPast, elvaLixPeriod.acPeriod3))
            Assert.Equal(0D, read.cSales(elvaLixYear.acCurrentYear, elvaLixPeriod.acPeriod3))
            Assert.Equal(4.0F, read.sngQtyIn(elvaLixYear.acCurrentYear, elvaLixPeriod.acPeriodTotal))
        End Using
    End Sub

End Class
