Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the VAT returns table. The properties read and write the current record in mClass, and
''' database calls go through mFile.
''' </summary>
Public Class MTAVATRT
    Implements IMTAVATRT

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAVATRT

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAVATRTFile

    ' Properties
    Public Property lRecordId() As Integer Implements IMTAVATRT.lRecordId
        Get
            ' Each property forwards to the current mClass, which the find methods and
            ' InsertFromSimilarTable reassign. lRecordId is the key-0 field that SearchByKey0 and
            ' SearchByRecordId take, both as the same 32-bit Integer.
            lRecordId = Me.mClass.lRecordId
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lRecordId = Value
        End Set
    End Property
    Public Property sRefNum() As String Implements IMTAVATRT.sRefNum
        Get
            ' sRefNum is the key-1 field and the first part of key 2, so SearchByKey1 and
            ' SearchByKey2 both take it.
            sRefNum = Me.mClass.sRefNum
        End Get
        Set(ByVal Value As String)
            Me.mClass.sRefNum = Value
        End Set
    End Property
    Public Property dDateSubmitted() As Integer Implements IMTAVATRT.dDateSubmitted
        Get
            dDateSubmitted = Me.mClass.dDateSubmitted
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dDateSubmitted = Value
        End Set
    End Property
    Public Property sVATCancelled() As String Implements IMTAVATRT.sVATCancelled
        Get
            ' sVATCancelled is the second part of key 2 and follows sRefNum in SearchByKey2's
            ' arguments.
            sVATCancelled = Me.mClass.sVATCancelled
        End Get
        Set(ByVal Value As String)
            Me.mClass.sVATCancelled = Value
        End Set
    End Property
    Public Property sSubmittedBy() As String Implements IMTAVATRT.sSubmittedBy
        Get
            sSubmittedBy = Me.mClass.sSubmittedBy
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSubmittedBy = Value
        End Set
    End Property
    Public Property lBankPaymentBatchId() As Integer Implements IMTAVATRT.lBankPaymentBatchId
        Get
            lBankPaymentBatchId = Me.mClass.lBankPaymentBatchId
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lBankPaymentBatchId = Value
        End Set
    End Property
    Public Property lFlatRateBatchId() As Integer Implements IMTAVATRT.lFlatRateBatchId
        Get
            lFlatRateBatchId = Me.mClass.lFlatRateBatchId
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lFlatRateBatchId = Value
        End Set
    End Property
    ''' <summary>
    ''' The index x goes straight to mClass's cVATValuesAdjustment member; its valid range is
    ''' whatever that member accepts. The MarshalAs attribute only matters to COM callers: there the
    ''' Decimal crosses as an OLE Currency, a 64-bit integer scaled by 10,000, so four decimal
    ''' places survive. For example, 12.34 crosses as 123400. .NET callers get the Decimal directly.
    ''' </summary>
    Public Property cVATValuesAdjustment(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAVATRT.cVATValuesAdjustment
        Get
            cVATValuesAdjustment = Me.mClass.cVATValuesAdjustment(x)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cVATValuesAdjustment(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' A separate member from the adjustment values, so the same x reads a different value here.
    ''' The Currency marshalling for COM callers works the same way.
    ''' </summary>
    Public Property cVATValuesSubmitted(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAVATRT.cVATValuesSubmitted
        Get
            cVATValuesSubmitted = Me.mClass.cVATValuesSubmitted(x)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cVATValuesSubmitted(x) = Value
        End Set
    End Property
    Public Property sNotes() As String Implements IMTAVATRT.sNotes
        Get
            sNotes = Me.mClass.sNotes
        End Get
        Set(ByVal Value As String)
            Me.mClass.sNotes = Value
        End Set
    End Property
    Public Property dDatePaid() As Integer Implements IMTAVATRT.dDatePaid
        Get
            ' Like the other date fields, this is held as a plain 32-bit Integer and is passed
            ' through without conversion in either direction.
            dDatePaid = Me.mClass.dDatePaid
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dDatePaid = Value
        End Set
    End Property
    Public Property dStartDate() As Integer Implements IMTAVATRT.dStartDate
        Get
            dStartDate = Me.mClass.dStartDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dStartDate = Value
        End Set
    End Property
    Public Property dEndDate() As Integer Implements IMTAVATRT.dEndDate
        Get
            dEndDate = Me.mClass.dEndDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dEndDate = Value
        End Set
    End Property
    Public Property sFileMethod() As String Implements IMTAVATRT.sFileMethod
        Get
            sFileMethod = Me.mClass.sFileMethod
        End Get
        Set(ByVal Value As String)
            Me.mClass.sFileMethod = Value
        End Set
    End Property
    Public Property sLegacy() As String Implements IMTAVATRT.sLegacy
        Get
            sLegacy = Me.mClass.sLegacy
        End Get
        Set(ByVal Value As String)
            Me.mClass.sLegacy = Value
        End Set
    End Property
    Public Property sCashAccounting() As String Implements IMTAVATRT.sCashAccounting
        Get
            sCashAccounting = Me.mClass.sCashAccounting
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCashAccounting = Value
        End Set
    End Property
    Public Property sLegacyHasBeenCalculated() As String Implements IMTAVATRT.sLegacyHasBeenCalculated
        Get
            sLegacyHasBeenCalculated = Me.mClass.sLegacyHasBeenCalculated
        End Get
        Set(ByVal Value As String)
            Me.mClass.sLegacyHasBeenCalculated = Value
        End Set
    End Property
    Public Property dDateFiled() As Integer Implements IMTAVATRT.dDateFiled
        Get
            dDateFiled = Me.mClass.dDateFiled
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dDateFiled = Value
        End Set
    End Property
    Public Property cVATFlatRateAdjustment() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAVATRT.cVATFlatRateAdjustment
        Get
            ' The only non-indexed Currency-marshalled field; COM callers get four decimal places,
            ' as with the indexed arrays.
            cVATFlatRateAdjustment = Me.mClass.cVATFlatRateAdjustment
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cVATFlatRateAdjustment = Value
        End Set
    End Property
    Public Property sProdVer() As String Implements IMTAVATRT.sProdVer
        Get
            sProdVer = Me.mClass.sProdVer
        End Get
        Set(ByVal Value As String)
            Me.mClass.sProdVer = Value
        End Set
    End Property
    Public Property sBuffer1() As String Implements IMTAVATRT.sBuffer1
        Get
            sBuffer1 = Me.mClass.sBuffer1
        End Get
        Set(ByVal Value As String)
            Me.mClass.sBuffer1 = Value
        End Set
    End Property
    Public Property iMajVer() As Short Implements IMTAVATRT.iMajVer
        Get
            ' iMajVer and iMinVer are 16-bit Shorts, limited to -32768 through 32767, while
            ' lBuildNum below is a 32-bit Integer.
            iMajVer = Me.mClass.iMajVer
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iMajVer = Value
        End Set
    End Property
    Public Property iMinVer() As Short Implements IMTAVATRT.iMinVer
        Get
            iMinVer = Me.mClass.iMinVer
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iMinVer = Value
        End Set
    End Property
    Public Property lBuildNum() As Integer Implements IMTAVATRT.lBuildNum
        Get
            lBuildNum = Me.mClass.lBuildNum
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lBuildNum = Value
        End Set
    End Property
    Public Property lVarNoteId() As Integer Implements IMTAVATRT.lVarNoteId
        Get
            lVarNoteId = Me.mClass.lVarNoteId
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lVarNoteId = Value
        End Set
    End Property
    Public Property cVAT3ESValuesCalculated(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAVATRT.cVAT3ESValuesCalculated
        Get
            ' The three cVAT3ES properties are separate members of mClass, so one x reads the
            ' calculated, adjustment and submitted values for the same position from three
            ' different stores.
            cVAT3ESValuesCalculated = Me.mClass.cVAT3ESValuesCalculated(x)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cVAT3ESValuesCalculated(x) = Value
        End Set
    End Property
    Public Property cVAT3ESValuesAdjustment(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAVATRT.cVAT3ESValuesAdjustment
        Get
            cVAT3ESValuesAdjustment = Me.mClass.cVAT3ESValuesAdjustment(x)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cVAT3ESValuesAdjustment(x) = Value
        End Set
    End Property
    Public Property cVAT3ESValuesSubmitted(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAVATRT.cVAT3ESValuesSubmitted
        Get
            cVAT3ESValuesSubmitted = Me.mClass.cVAT3ESValuesSubmitted(x)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cVAT3ESValuesSubmitted(x) = Value
        End Set
    End Property

    ''' <summary>
    ''' mFile must be built before mClass can be taken from its buffer. Without the second line,
    ''' every property above would throw a NullReferenceException.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTAVATRTFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAVATRT.RecordLengthIsValid
        ' True only when the file's reported length equals the record class's RecordLength
        ' exactly.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAVATRT.GetLastError
        ' The Boolean methods return no code, so after a False result the detail comes from mFile
        ' here.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTAVATRT Implements IMTAVATRT.Clone
        ' The constructor gives the clone its own file object and buffer, and the current record
        ' is then copied into that buffer.
        Dim NewTable As New MTAVATRT
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAVATRT.CRC
        ' Worked out from the object mClass currently refers to, so a find or insert that
        ' reassigns it can change the result.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAVATRT.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAVATRT.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAVATRT.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAVATRT.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAVATRT.Open
        ' Every argument is forwarded unchanged, including the defaults for an omitted file name,
        ' open mode and transaction ID.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAVATRT.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lRecordId As Integer) Implements IMTAVATRT.SearchByKey0
        ' SearchByKey0 and SearchByRecordId both call mFile.SearchByKey0 with the same Integer, so
        ' either name can be used.
        Me.mFile.SearchByKey0(lRecordId)
    End Sub
    Public Sub SearchByRecordId(ByVal lRecordId As Integer) Implements IMTAVATRT.SearchByRecordId
        Me.mFile.SearchByKey0(lRecordId)
    End Sub
    Public Sub PopulateKey0() Implements IMTAVATRT.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal sRefNum As String) Implements IMTAVATRT.SearchByKey1
        ' Key 1 takes the reference number alone; SearchByRefNum below is an alias for the same
        ' call.
        Me.mFile.SearchByKey1(sRefNum)
    End Sub
    Public Sub SearchByRefNum(ByVal sRefNum As String) Implements IMTAVATRT.SearchByRefNum
        Me.mFile.SearchByKey1(sRefNum)
    End Sub
    Public Sub PopulateKey1() Implements IMTAVATRT.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    Public Sub SearchByKey2(ByVal sRefNum As String, ByVal sVATCancelled As String) Implements IMTAVATRT.SearchByKey2
        ' Key 2 takes two values in a fixed order, reference number first and cancellation flag
        ' second. SearchByRefNumVATCancelled forwards them in that same order.
        Me.mFile.SearchByKey2(sRefNum, sVATCancelled)
    End Sub
    Public Sub SearchByRefNumVATCancelled(ByVal sRefNum As String, ByVal sVATCancelled As String) Implements IMTAVATRT.SearchByRefNumVATCancelled
        Me.mFile.SearchByKey2(sRefNum, sVATCancelled)
    End Sub
    Public Sub PopulateKey2() Implements IMTAVATRT.PopulateKey2
        ' Each key has its own PopulateKey method, so the one called must match the key being
        ' searched.
        Me.mFile.PopulateKey2()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATRT.FindLessOrEqual
        ' The file moves with the given lock, none by default, and then mClass is re-taken from
        ' the file's buffer so the properties read that buffer.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        ' The reassignment is unconditional, even when the find returns False, so test the result
        ' before reading fields.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATRT.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATRT.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATRT.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATRT.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATRT.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATRT.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATRT.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTAVATRT.Update
        ' Unlike Insert, this hands no record to the file and leaves mClass unchanged; the result
        ' is mFile's own flag.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAVATRT.Insert
        ' Insert shares the single insert routine by passing this instance as the source table.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAVATRT) As Boolean Implements IMTAVATRT.InsertFromSimilarTable
        ' The source table's record, passed through its Clone, becomes the file's buffer before
        ' mFile.Insert runs.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' Re-taking the buffer afterwards means that after an insert from another table, this
        ' instance's properties read the file's buffer rather than the object they held before.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAVATRT.Zap
        ' Forwards straight to the file with no argument; mClass keeps its reference.
        Zap = Me.mFile.Zap()
    End Function
End Class
