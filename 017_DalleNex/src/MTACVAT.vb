Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the VAT and EC sales list entry table (MTACVAT). The properties read and write the current
''' record in mClass, and database calls go through mFile.
''' </summary>
Public Class MTACVAT
    Implements IMTACVAT

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTACVAT

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTACVATFile

    ' Properties
    Public Property sCurrent() As String Implements IMTACVAT.sCurrent
        Get
            ' Like every property here, this reads from the record object mClass holds at call
            ' time. Finds and inserts reassign mClass, so the value tracks the last record fetched
            ' or inserted.
            sCurrent = Me.mClass.sCurrent
        End Get
        Set(ByVal Value As String)
            ' sCurrent is the first part of Key 4, with lBatch. The setter only changes mClass and
            ' calls nothing on mFile.
            Me.mClass.sCurrent = Value
        End Set
    End Property
    Public Property sIndicator() As String Implements IMTACVAT.sIndicator
        Get
            sIndicator = Me.mClass.sIndicator
        End Get
        Set(ByVal Value As String)
            Me.mClass.sIndicator = Value
        End Set
    End Property
    Public Property bSysCalced() As Short Implements IMTACVAT.bSysCalced
        Get
            bSysCalced = Me.mClass.bSysCalced
        End Get
        Set(ByVal Value As Short)
            Me.mClass.bSysCalced = Value
        End Set
    End Property
    ''' <summary>
    ''' lBatch is used alone as Key 0 and as the second part of Key 4, after sCurrent.
    ''' </summary>
    Public Property lBatch() As Integer Implements IMTACVAT.lBatch
        Get
            lBatch = Me.mClass.lBatch
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lBatch = Value
        End Set
    End Property
    ''' <summary>
    ''' sRetDate is the first part of Key 3 and the second part of Key 6, after sYEN.
    ''' </summary>
    Public Property sRetDate() As String Implements IMTACVAT.sRetDate
        Get
            sRetDate = Me.mClass.sRetDate
        End Get
        Set(ByVal Value As String)
            Me.mClass.sRetDate = Value
        End Set
    End Property
    ''' <summary>
    ''' sECSLDate is the sole field of Key 5.
    ''' </summary>
    Public Property sECSLDate() As String Implements IMTACVAT.sECSLDate
        Get
            sECSLDate = Me.mClass.sECSLDate
        End Get
        Set(ByVal Value As String)
            Me.mClass.sECSLDate = Value
        End Set
    End Property
    ''' <summary>
    ''' dBatchDate is an Integer, not a Date. It is Key 1 on its own and the second part of Key 3.
    ''' </summary>
    Public Property dBatchDate() As Integer Implements IMTACVAT.dBatchDate
        Get
            dBatchDate = Me.mClass.dBatchDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dBatchDate = Value
        End Set
    End Property
    Public Property sIO() As String Implements IMTACVAT.sIO
        Get
            sIO = Me.mClass.sIO
        End Get
        Set(ByVal Value As String)
            Me.mClass.sIO = Value
        End Set
    End Property
    Public Property sCode() As String Implements IMTACVAT.sCode
        Get
            sCode = Me.mClass.sCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCode = Value
        End Set
    End Property
    Public Property sTrxRef() As String Implements IMTACVAT.sTrxRef
        Get
            sTrxRef = Me.mClass.sTrxRef
        End Get
        Set(ByVal Value As String)
            Me.mClass.sTrxRef = Value
        End Set
    End Property
    Public Property sSource() As String Implements IMTACVAT.sSource
        Get
            sSource = Me.mClass.sSource
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSource = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTACVAT.sType
        Get
            sType = Me.mClass.sType
        End Get
        Set(ByVal Value As String)
            Me.mClass.sType = Value
        End Set
    End Property
    ''' <summary>
    ''' The MarshalAs attribute makes COM callers see this Decimal as a Currency, a scaled 64-bit
    ''' integer with four decimal places, so more precision than that cannot cross the boundary.
    ''' </summary>
    Public Property cCost() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACVAT.cCost
        Get
            cCost = Me.mClass.cCost
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cCost = Value
        End Set
    End Property
    ''' <summary>
    ''' sYEN leads two keys: Key 2, with sCountry and sVATNum, and Key 6, with sRetDate.
    ''' </summary>
    Public Property sYEN() As String Implements IMTACVAT.sYEN
        Get
            sYEN = Me.mClass.sYEN
        End Get
        Set(ByVal Value As String)
            Me.mClass.sYEN = Value
        End Set
    End Property
    Public Property sCountry() As String Implements IMTACVAT.sCountry
        Get
            sCountry = Me.mClass.sCountry
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCountry = Value
        End Set
    End Property
    Public Property sVATNum() As String Implements IMTACVAT.sVATNum
        Get
            sVATNum = Me.mClass.sVATNum
        End Get
        Set(ByVal Value As String)
            Me.mClass.sVATNum = Value
        End Set
    End Property
    Public Property sGS() As String Implements IMTACVAT.sGS
        Get
            sGS = Me.mClass.sGS
        End Get
        Set(ByVal Value As String)
            Me.mClass.sGS = Value
        End Set
    End Property
    Public Property sChgWho() As String Implements IMTACVAT.sChgWho
        Get
            sChgWho = Me.mClass.sChgWho
        End Get
        Set(ByVal Value As String)
            Me.mClass.sChgWho = Value
        End Set
    End Property
    ''' <summary>
    ''' Like dBatchDate, dChgDate is an Integer, so the property does no date conversion.
    ''' </summary>
    Public Property dChgDate() As Integer Implements IMTACVAT.dChgDate
        Get
            dChgDate = Me.mClass.dChgDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dChgDate = Value
        End Set
    End Property
    ''' <summary>
    ''' cServiceAmt carries the same Currency marshalling as cCost.
    ''' </summary>
    Public Property cServiceAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACVAT.cServiceAmt
        Get
            cServiceAmt = Me.mClass.cServiceAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cServiceAmt = Value
        End Set
    End Property
    ''' <summary>
    ''' x is passed unchecked to mClass.cVATAmt, so the bounds are whatever mClass allows;
    ''' sngVatRate below takes its index the same way.
    ''' </summary>
    Public Property cVATAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACVAT.cVATAmt
        Get
            cVATAmt = Me.mClass.cVATAmt(x)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cVATAmt(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' sngVatRate is a Single, so unlike the Currency amounts it is binary floating point and
    ''' cannot hold every decimal fraction exactly.
    ''' </summary>
    Public Property sngVatRate(ByVal x As Integer) As Single Implements IMTACVAT.sngVatRate
        Get
            sngVatRate = Me.mClass.sngVatRate(x)
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngVatRate(x) = Value
        End Set
    End Property
    Public Property lBankAcc() As Integer Implements IMTACVAT.lBankAcc
        Get
            lBankAcc = Me.mClass.lBankAcc
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lBankAcc = Value
        End Set
    End Property
    Public Property sBankDep() As String Implements IMTACVAT.sBankDep
        Get
            sBankDep = Me.mClass.sBankDep
        End Get
        Set(ByVal Value As String)
            Me.mClass.sBankDep = Value
        End Set
    End Property
    Public Property iUnAllocRate() As Short Implements IMTACVAT.iUnAllocRate
        Get
            iUnAllocRate = Me.mClass.iUnAllocRate
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iUnAllocRate = Value
        End Set
    End Property
    Public Property sHasRCSL() As String Implements IMTACVAT.sHasRCSL
        Get
            sHasRCSL = Me.mClass.sHasRCSL
        End Get
        Set(ByVal Value As String)
            Me.mClass.sHasRCSL = Value
        End Set
    End Property
    Public Property sIsCISTransaction() As String Implements IMTACVAT.sIsCISTransaction
        Get
            sIsCISTransaction = Me.mClass.sIsCISTransaction
        End Get
        Set(ByVal Value As String)
            Me.mClass.sIsCISTransaction = Value
        End Set
    End Property
    ''' <summary>
    ''' The three CIS amount properties and cRCSLAmt below share the Currency marshalling of cCost.
    ''' </summary>
    Public Property cCISLabourAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACVAT.cCISLabourAmt
        Get
            cCISLabourAmt = Me.mClass.cCISLabourAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cCISLabourAmt = Value
        End Set
    End Property
    Public Property cCISMaterialAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACVAT.cCISMaterialAmt
        Get
            cCISMaterialAmt = Me.mClass.cCISMaterialAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cCISMaterialAmt = Value
        End Set
    End Property
    Public Property cCISOtherTaxableAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACVAT.cCISOtherTaxableAmt
        Get
            cCISOtherTaxableAmt = Me.mClass.cCISOtherTaxableAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cCISOtherTaxableAmt = Value
        End Set
    End Property
    Public Property cRCSLAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACVAT.cRCSLAmt
        Get
            cRCSLAmt = Me.mClass.cRCSLAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cRCSLAmt = Value
        End Set
    End Property

    Public Sub New()
        ' mFile comes first because the next line fetches mClass from it; reversing them would
        ' call ClassBuffer on Nothing.
        Me.mFile = New MTACVATFile
        ' Starting mClass from mFile.ClassBuffer matches what each find later does, so properties
        ' set before any find go into that returned object.
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTACVAT.RecordLengthIsValid
        ' A mismatch gives False. For example, a Length of 300 against a RecordLength of 296
        ' signals that the file and this record layout disagree.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTACVAT.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTACVAT Implements IMTACVAT.Clone
        ' New gives NewTable its own mFile and a starting buffer, which the CopyFrom below fills
        ' from this object's buffer.
        Dim NewTable As New MTACVAT
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTACVAT.CRC
        ' The checksum covers the record currently in mClass, so taking it straight after a find
        ' checks the fetched record.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTACVAT.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTACVAT.Count
        Get
            ' Count and Length are read from mFile on each access rather than held here.
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTACVAT.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTACVAT.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTACVAT.Open
        ' Every argument passes through unchanged, so mFile receives the defaults declared above
        ' whenever the caller omits them.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTACVAT.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lBatch As Integer) Implements IMTACVAT.SearchByKey0
        ' SearchByKey0 and SearchByBatch both forward lBatch to mFile.SearchByKey0, so the two
        ' names are interchangeable.
        Me.mFile.SearchByKey0(lBatch)
    End Sub
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTACVAT.SearchByBatch
        Me.mFile.SearchByKey0(lBatch)
    End Sub
    Public Sub PopulateKey0() Implements IMTACVAT.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal dBatchDate As Integer) Implements IMTACVAT.SearchByKey1
        ' Key 1 is dBatchDate alone, passed as the same Integer the dBatchDate property holds.
        Me.mFile.SearchByKey1(dBatchDate)
    End Sub
    Public Sub SearchByBatchDate(ByVal dBatchDate As Integer) Implements IMTACVAT.SearchByBatchDate
        Me.mFile.SearchByKey1(dBatchDate)
    End Sub
    Public Sub PopulateKey1() Implements IMTACVAT.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    Public Sub SearchByKey2(ByVal sYEN As String, ByVal sCountry As String, ByVal sVATNum As String) Implements IMTACVAT.SearchByKey2
        ' Key 2 takes three parts in the order sYEN, sCountry, sVATNum, and
        ' SearchByYENCountryVATNum forwards them in that same order.
        Me.mFile.SearchByKey2(sYEN, sCountry, sVATNum)
    End Sub
    Public Sub SearchByYENCountryVATNum(ByVal sYEN As String, ByVal sCountry As String, ByVal sVATNum As String) Implements IMTACVAT.SearchByYENCountryVATNum
        Me.mFile.SearchByKey2(sYEN, sCountry, sVATNum)
    End Sub
    Public Sub PopulateKey2() Implements IMTACVAT.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub
    Public Sub SearchByKey3(ByVal sRetDate As String, ByVal dBatchDate As Integer) Implements IMTACVAT.SearchByKey3
        ' Because Option Strict is Off, passing these two arguments in the wrong order can still
        ' compile. The String-to-Integer conversion then fails only at run time, and only if the
        ' text is not numeric.
        Me.mFile.SearchByKey3(sRetDate, dBatchDate)
    End Sub
    Public Sub SearchByRetDateBatchDate(ByVal sRetDate As String, ByVal dBatchDate As Integer) Implements IMTACVAT.SearchByRetDateBatchDate
        Me.mFile.SearchByKey3(sRetDate, dBatchDate)
    End Sub
    Public Sub PopulateKey3() Implements IMTACVAT.PopulateKey3
        Me.mFile.PopulateKey3()
    End Sub
    Public Sub SearchByKey4(ByVal sCurrent As String, ByVal lBatch As Integer) Implements IMTACVAT.SearchByKey4
        ' Key 4 combines sCurrent with lBatch, while Key 0 uses lBatch alone. SearchByKey4 and
        ' SearchByCurrentBatch both forward to mFile.SearchByKey4.
        Me.mFile.SearchByKey4(sCurrent, lBatch)
    End Sub
    Public Sub SearchByCurrentBatch(ByVal sCurrent As String, ByVal lBatch As Integer) Implements IMTACVAT.SearchByCurrentBatch
        Me.mFile.SearchByKey4(sCurrent, lBatch)
    End Sub
    Public Sub PopulateKey4() Implements IMTACVAT.PopulateKey4
        Me.mFile.PopulateKey4()
    End Sub
    Public Sub SearchByKey5(ByVal sECSLDate As String) Implements IMTACVAT.SearchByKey5
        ' Key 5 is sECSLDate alone, and SearchByECSLDate below makes the same call.
        Me.mFile.SearchByKey5(sECSLDate)
    End Sub
    Public Sub SearchByECSLDate(ByVal sECSLDate As String) Implements IMTACVAT.SearchByECSLDate
        Me.mFile.SearchByKey5(sECSLDate)
    End Sub
    Public Sub PopulateKey5() Implements IMTACVAT.PopulateKey5
        Me.mFile.PopulateKey5()
    End Sub
    Public Sub SearchByKey6(ByVal sYEN As String, ByVal sRetDate As String) Implements IMTACVAT.SearchByKey6
        ' Key 6 pairs sYEN with sRetDate, sharing its first part with Key 2.
        Me.mFile.SearchByKey6(sYEN, sRetDate)
    End Sub
    Public Sub SearchByYENRetDate(ByVal sYEN As String, ByVal sRetDate As String) Implements IMTACVAT.SearchByYENRetDate
        Me.mFile.SearchByKey6(sYEN, sRetDate)
    End Sub
    Public Sub PopulateKey6() Implements IMTACVAT.PopulateKey6
        ' Each PopulateKey method here takes no arguments and forwards straight to the matching
        ' mFile method.
        Me.mFile.PopulateKey6()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACVAT.FindLessOrEqual
        ' Each find stores mFile's result first and then re-reads ClassBuffer regardless of that
        ' result. After a False return, the properties show whatever mFile's buffer then holds.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACVAT.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACVAT.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACVAT.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACVAT.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACVAT.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACVAT.FindFirst
        ' FindFirst follows the same call-then-refresh pattern. Dropping the refresh from any find
        ' would leave mClass as the object it pointed to before the call.
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACVAT.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTACVAT.Update
        ' Update neither passes mClass to mFile nor re-reads it afterwards, unlike
        ' InsertFromSimilarTable.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTACVAT.Insert
        ' Insert is InsertFromSimilarTable with this object as its own source.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTACVAT) As Boolean Implements IMTACVAT.InsertFromSimilarTable
        ' The parameter is the concrete MTACVAT because this line reads its Friend mClass. The
        ' clone is set on mFile before Insert so that the insert works from the source's values.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' mClass is then re-pointed at mFile's buffer, so this object's properties follow the
        ' record just inserted rather than the object they read before.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTACVAT.Zap
        ' Zap forwards straight to mFile without touching mClass, so the properties keep reading
        ' the object they held before.
        Zap = Me.mFile.Zap()
    End Function
End Class
