Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the currency transaction table (MTAFCTRN). The properties read and write the current
''' record in mClass, and database calls go through mFile.
''' </summary>
Public Class MTAFCTRN
    Implements IMTAFCTRN

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAFCTRN

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAFCTRNFile

    ' Properties
    Public Property lBatch() As Integer Implements IMTAFCTRN.lBatch
        Get
            ' Each property maps one to one onto mClass with no validation. Setters change only
            ' the in-memory record until Insert or Update, and getters read whatever object mClass
            ' points at after the latest Find or insert.
            lBatch = Me.mClass.lBatch
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lBatch = Value
        End Set
    End Property
    Public Property dDate() As Integer Implements IMTAFCTRN.dDate
        Get
            dDate = Me.mClass.dDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dDate = Value
        End Set
    End Property
    Public Property sLedger() As String Implements IMTAFCTRN.sLedger
        Get
            sLedger = Me.mClass.sLedger
        End Get
        Set(ByVal Value As String)
            Me.mClass.sLedger = Value
        End Set
    End Property
    Public Property sCode() As String Implements IMTAFCTRN.sCode
        Get
            sCode = Me.mClass.sCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCode = Value
        End Set
    End Property
    Public Property sSrcCode() As String Implements IMTAFCTRN.sSrcCode
        Get
            sSrcCode = Me.mClass.sSrcCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSrcCode = Value
        End Set
    End Property
    Public Property dblSrcRate() As Double Implements IMTAFCTRN.dblSrcRate
        Get
            dblSrcRate = Me.mClass.dblSrcRate
        End Get
        Set(ByVal Value As Double)
            Me.mClass.dblSrcRate = Value
        End Set
    End Property
    Public Property dblEuroRate() As Double Implements IMTAFCTRN.dblEuroRate
        Get
            dblEuroRate = Me.mClass.dblEuroRate
        End Get
        Set(ByVal Value As Double)
            Me.mClass.dblEuroRate = Value
        End Set
    End Property
    ''' <summary>
    ''' The index x is passed to mClass unchecked, so its valid range and any out-of-range error
    ''' come from the record class. The MarshalAs attribute makes interop callers see the Decimal as
    ''' an OLE Currency value.
    ''' </summary>
    Public Property cEuroAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAFCTRN.cEuroAmt
        Get
            cEuroAmt = Me.mClass.cEuroAmt(x)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cEuroAmt(x) = Value
        End Set
    End Property
    Public Property sTriangulated() As String Implements IMTAFCTRN.sTriangulated
        Get
            sTriangulated = Me.mClass.sTriangulated
        End Get
        Set(ByVal Value As String)
            Me.mClass.sTriangulated = Value
        End Set
    End Property
    Public Property sBaseCode() As String Implements IMTAFCTRN.sBaseCode
        Get
            sBaseCode = Me.mClass.sBaseCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sBaseCode = Value
        End Set
    End Property
    ''' <summary>
    ''' This works the same way as cEuroAmt: the index goes through unchanged, and the Decimal is
    ''' marshalled as Currency for interop callers.
    ''' </summary>
    Public Property cBaseAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAFCTRN.cBaseAmt
        Get
            cBaseAmt = Me.mClass.cBaseAmt(x)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cBaseAmt(x) = Value
        End Set
    End Property
    Public Property sLocked() As String Implements IMTAFCTRN.sLocked
        Get
            sLocked = Me.mClass.sLocked
        End Get
        Set(ByVal Value As String)
            Me.mClass.sLocked = Value
        End Set
    End Property
    Public Property sNotes() As String Implements IMTAFCTRN.sNotes
        Get
            sNotes = Me.mClass.sNotes
        End Get
        Set(ByVal Value As String)
            Me.mClass.sNotes = Value
        End Set
    End Property

    ''' <summary>
    ''' mFile is created before mClass because mClass is taken from it. The properties are usable
    ''' straight after construction, before Open.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTAFCTRNFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAFCTRN.RecordLengthIsValid
        ' The result is True only when mFile's Length equals mClass.RecordLength. For example, 96
        ' and 96 give True, and 96 and 100 give False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAFCTRN.GetLastError
        ' The error comes from this object's mFile only. A clone built by Clone has its own file
        ' object, so errors from one are not seen through the other.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTAFCTRN Implements IMTAFCTRN.Clone
        Dim NewTable As New MTAFCTRN
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        ' The new table is returned as the interface type, with its own independent file object.
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAFCTRN.CRC
        ' The CRC covers only the in-memory record in mClass, so it changes as soon as a property
        ' is set, before anything is written.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAFCTRN.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAFCTRN.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAFCTRN.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAFCTRN.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAFCTRN.Open
        ' The path, file name, open mode and transaction ID reach mFile unchanged. The defaults
        ' are an empty name, normal mode and no transaction.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAFCTRN.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lBatch As Integer) Implements IMTAFCTRN.SearchByKey0
        ' SearchByKey0 and SearchByBatch both pass the batch number to mFile's key 0 search.
        ' Neither reassigns mClass, so the properties change only after a Find.
        Me.mFile.SearchByKey0(lBatch)
    End Sub
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTAFCTRN.SearchByBatch
        Me.mFile.SearchByKey0(lBatch)
    End Sub
    Public Sub PopulateKey0() Implements IMTAFCTRN.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal dDate As Integer) Implements IMTAFCTRN.SearchByKey1
        ' SearchByKey1 and SearchByDate are the same date search on key 1.
        Me.mFile.SearchByKey1(dDate)
    End Sub
    Public Sub SearchByDate(ByVal dDate As Integer) Implements IMTAFCTRN.SearchByDate
        Me.mFile.SearchByKey1(dDate)
    End Sub
    Public Sub PopulateKey1() Implements IMTAFCTRN.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    Public Sub SearchByKey2(ByVal sLedger As String, ByVal dDate As Integer) Implements IMTAFCTRN.SearchByKey2
        ' Key 2 takes the ledger first, then the date, and SearchByLedgerDate forwards in that
        ' same order.
        Me.mFile.SearchByKey2(sLedger, dDate)
    End Sub
    Public Sub SearchByLedgerDate(ByVal sLedger As String, ByVal dDate As Integer) Implements IMTAFCTRN.SearchByLedgerDate
        Me.mFile.SearchByKey2(sLedger, dDate)
    End Sub
    Public Sub PopulateKey2() Implements IMTAFCTRN.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub
    Public Sub SearchByKey3(ByVal sSrcCode As String, ByVal dDate As Integer, ByVal lBatch As Integer) Implements IMTAFCTRN.SearchByKey3
        ' Key 3 takes the source code, date and batch in that order. SearchBySrcCodeDateBatch
        ' forwards them in that order as well, so swapping the arguments would search on the wrong
        ' fields.
        Me.mFile.SearchByKey3(sSrcCode, dDate, lBatch)
    End Sub
    Public Sub SearchBySrcCodeDateBatch(ByVal sSrcCode As String, ByVal dDate As Integer, ByVal lBatch As Integer) Implements IMTAFCTRN.SearchBySrcCodeDateBatch
        Me.mFile.SearchByKey3(sSrcCode, dDate, lBatch)
    End Sub
    Public Sub PopulateKey3() Implements IMTAFCTRN.PopulateKey3
        Me.mFile.PopulateKey3()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCTRN.FindLessOrEqual
        ' Whatever the result, mClass is taken again from mFile after each Find, so the properties
        ' read mFile's buffer and not an older object. Every Find method here repeats this step.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCTRN.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCTRN.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCTRN.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCTRN.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCTRN.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCTRN.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCTRN.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTAFCTRN.Update
        ' No buffer is handed to mFile here and mClass is not refreshed, unlike the insert path.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAFCTRN.Insert
        ' A plain insert reuses InsertFromSimilarTable with this object as the source.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAFCTRN) As Boolean Implements IMTAFCTRN.InsertFromSimilarTable
        ' mFile receives a clone of the source's record rather than the source's own mClass. The
        ' source must not be Nothing, or reading its Friend mClass raises a
        ' NullReferenceException.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' After the insert, mClass points at mFile's buffer, so this object's properties no longer
        ' read the source table's record.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAFCTRN.Zap
        ' mClass is left as it was, so the properties still show the last in-memory record after
        ' the call.
        Zap = Me.mFile.Zap()
    End Function
End Class
