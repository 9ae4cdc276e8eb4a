Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the MTAIR35S table. The properties read and write the current record in mClass, and
''' database calls go through mFile.
''' </summary>
Public Class MTAIR35S
    Implements IMTAIR35S

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAIR35S

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAIR35SFile

    ' Properties
    Public Property lTaxYear() As Integer Implements IMTAIR35S.lTaxYear
        Get
            ' lTaxYear is the only key field in this table; SearchByKey0 and SearchByTaxYear both
            ' search on it alone.
            lTaxYear = Me.mClass.lTaxYear
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lTaxYear = Value
        End Set
    End Property
    ''' <summary>
    ''' Each indexed currency property is marshalled through COM as a CURRENCY, a 64-bit integer
    ''' scaled by 10,000, so 1500.5 crosses as 15005000 and digits past the fourth decimal cannot be
    ''' carried.
    ''' </summary>
    Public Property cQualIncNet(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAIR35S.cQualIncNet
        Get
            ' x is passed to mClass unchecked; whether an out-of-range index throws is decided by
            ' mClass alone.
            cQualIncNet = Me.mClass.cQualIncNet(x)
        End Get
        Set(ByVal Value As Decimal)
            ' Only the element at x is written; the other elements of the same member keep their
            ' values.
            Me.mClass.cQualIncNet(x) = Value
        End Set
    End Property
    Public Property cQualIncPaid(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAIR35S.cQualIncPaid
        Get
            cQualIncPaid = Me.mClass.cQualIncPaid(x)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cQualIncPaid(x) = Value
        End Set
    End Property
    Public Property cAllowExpNet(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAIR35S.cAllowExpNet
        Get
            cAllowExpNet = Me.mClass.cAllowExpNet(x)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cAllowExpNet(x) = Value
        End Set
    End Property
    Public Property cAllowExpVAT(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAIR35S.cAllowExpVAT
        Get
            cAllowExpVAT = Me.mClass.cAllowExpVAT(x)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cAllowExpVAT(x) = Value
        End Set
    End Property
    Public Property cAllowExpPaid(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAIR35S.cAllowExpPaid
        Get
            cAllowExpPaid = Me.mClass.cAllowExpPaid(x)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cAllowExpPaid(x) = Value
        End Set
    End Property
    Public Property sngAllowPerc() As Single Implements IMTAIR35S.sngAllowPerc
        Get
            ' Single holds about seven significant digits, so a percentage such as 12.345678 is
            ' stored only approximately.
            sngAllowPerc = Me.mClass.sngAllowPerc
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngAllowPerc = Value
        End Set
    End Property

    Public Sub New()
        ' mFile is created first because the next line reads its ClassBuffer; the reverse order
        ' would dereference Nothing.
        Me.mFile = New MTAIR35SFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAIR35S.RecordLengthIsValid
        ' True only on an exact match, for example 200 against 200; 204 against 200 gives False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAIR35S.GetLastError
        ' The wrapper keeps no error state; after a False result the code is read from mFile here.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTAIR35S Implements IMTAIR35S.Clone
        Dim NewTable As New MTAIR35S
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        ' Callers get IMTAIR35S back and must cast to MTAIR35S to pass it to
        ' InsertFromSimilarTable.
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAIR35S.CRC
        ' The CRC is worked out by mClass from the in-memory record, so edits made through the
        ' setters are included before any Update.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAIR35S.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAIR35S.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAIR35S.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAIR35S.ReIndex
        ' Forwarded as is; mClass is not refreshed afterwards.
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAIR35S.Open
        ' Arguments, defaults included, go to mFile unchanged; nothing is stored on this wrapper.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAIR35S.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lTaxYear As Integer) Implements IMTAIR35S.SearchByKey0
        ' The lTaxYear parameter shadows the property of the same name, so the key comes from the
        ' argument, not from mClass; no Find runs, so mClass stays as it was.
        Me.mFile.SearchByKey0(lTaxYear)
    End Sub
    Public Sub SearchByTaxYear(ByVal lTaxYear As Integer) Implements IMTAIR35S.SearchByTaxYear
        Me.mFile.SearchByKey0(lTaxYear)
    End Sub
    Public Sub PopulateKey0() Implements IMTAIR35S.PopulateKey0
        ' Takes no arguments; any key values come from mFile's own state.
        Me.mFile.PopulateKey0()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35S.FindLessOrEqual
        ' mClass is reassigned on the next line even when this returns False, so check the result
        ' first.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35S.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35S.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35S.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35S.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35S.FindNext
        ' Moves on from the position left by an earlier Find and refreshes mClass the same way.
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35S.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35S.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTAIR35S.Update
        ' Update hands over nothing from mClass; mFile writes whatever buffer it holds.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAIR35S.Insert
        ' Sends this wrapper's own record through InsertFromSimilarTable, so both inserts share
        ' one path.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAIR35S) As Boolean Implements IMTAIR35S.InsertFromSimilarTable
        ' A clone of Table.mClass becomes mFile's buffer; a Nothing Table throws
        ' NullReferenceException on this line.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' The refresh happens whether or not Insert succeeded.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAIR35S.Zap
        ' mClass is left as it was after Zap.
        Zap = Me.mFile.Zap()
    End Function
End Class
