''' <summary>
''' Makes the company settings, data version and VAT returns tables in a data folder, inserts
''' records into each and reads them back by key.
''' Usage: DalleNexExample.exe [DATA-FOLDER]   (default: a new folder under the temp folder). Table
''' files that are there already are kept, and a record is inserted only when its key is not there
''' yet, so a second run on the same folder reads the first run's records back.
''' </summary>
Module Program

    Sub Main(ByVal args As String())
        Dim folder As String = If(args.Length > 0, args(0), Path.Combine(Path.GetTempPath(), "DalleNexExample", Guid.NewGuid().ToString("N")))
        Directory.CreateDirectory(folder)
        Console.WriteLine("Data library " & DBLibrary.LibraryVersion & ", data folder " & folder)

        ' Company settings (MTACENT.B): one record.
        Call New ISAMFile().Create(folder)
        Dim cent As IMTACENT = New MTACENT()
        cent.Open(folder)
        cent.SearchByName("Harbour Tools Ltd")
        If Not cent.FindExact() Then
            cent.sName = "Harbour Tools Ltd"
            cent.sCoVatNum = "GB123456789"
            cent.lNextBatch = 12
            cent.Insert()
        End If
        cent.Close()

        ' Data version (MTAVER.B): one record under the key VER.
        Call New MTAVERFile().Create(folder)
        Dim ver As IMTAVER = New MTAVER()
        ver.Open(folder)
        ver.SearchByKey("VER")
        If Not ver.FindExact() Then
            ver.sKey = "VER"
            ver.sVer = "27.1"
            ver.Insert()
        End If
        ver.Close()

        ' VAT returns (MTAVATRT.B): two quarters, boxes 1 to 9.
        Call New MTAVATRTFile().Create(folder)
        Dim vat As IMTAVATRT = New MTAVATRT()
        vat.Open(folder)
        For quarter As Integer = 1 To 2
            vat.SearchByKey0(quarter)
            If vat.FindExact() Then Continue For
            Dim start As New Date(2024, quarter * 3 - 2, 1)
            vat.lRecordId = quarter
            vat.sRefNum = "2024-Q" & quarter
            vat.sVATCancelled = "N"
            vat.dStartDate = CInt(start.ToOADate())
            vat.dEndDate = CInt(start.AddMonths(3).AddDays(-1).ToOADate())
            For box As Integer = 1 To 9
                vat.cVATValuesSubmitted(box) = quarter * 1000D + box * 10.5D
            Next
            vat.Insert()
        Next
        vat.Close()

        ' Read them back.
        cent = New MTACENT()
        cent.Open(folder, "", btrOpen.ReadOnly)
        cent.FindFirst(btrLock.None)
        Console.WriteLine("Company: " & cent.sName & ", VAT number " & cent.sCoVatNum & ", next batch " & cent.lNextBatch)
        cent.Close()

        ver = New MTAVER()
        ver.Open(folder)
        ver.SearchByKey("VER")
        If ver.FindExact() Then Console.WriteLine("Data version: " & ver.sVer)
        ver.Close()

        vat = New MTAVATRT()
        vat.Open(folder)
        Console.WriteLine("VAT returns (" & vat.Count & "):")
        vat.SearchByKey1(String.Empty)
        Dim found As Boolean = vat.FindFirst(btrLock.None)
        While found
            Console.WriteLine("  " & vat.sRefNum & " " & Date.FromOADate(vat.dStartDate).ToString("yyyy-MM-dd") & ".." &
                              Date.FromOADate(vat.dEndDate).ToString("yyyy-MM-dd") & " box 1 " & vat.cVATValuesSubmitted(1) &
                              ", box 5 " & vat.cVATValuesSubmitted(5))
            found = vat.FindNext(btrLock.None)
        End While
        vat.SearchByKey0(2)
        If vat.FindExact() Then Console.WriteLine("Record 2 by key 0: " & vat.sRefNum)
        vat.Close()
    End Sub

End Module
