Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the settlement discount table (MTADISC). The properties read and write the current record
''' in mClass, and database calls go through mFile.
''' </summary>
Public Class MTADISC
    Implements IMTADISC

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTADISC

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTADISCFile

    ' Properties
    Public Property lBatch() As Integer Implements IMTADISC.lBatch
        Get
            ' Each property reads or writes mClass directly and the setters make no call on mFile,
            ' so changes stay in the record buffer until Update or Insert works from it.
            lBatch = Me.mClass.lBatch
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lBatch = Value
        End Set
    End Property
    Public Property sSource() As String Implements IMTADISC.sSource
        Get
            sSource = Me.mClass.sSource
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSource = Value
        End Set
    End Property
    Public Property sDiscType() As String Implements IMTADISC.sDiscType
        Get
            sDiscType = Me.mClass.sDiscType
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDiscType = Value
        End Set
    End Property
    ''' <summary>
    ''' The MarshalAs attribute makes this Decimal cross to unmanaged callers as an OLE Currency, a
    ''' scaled 64-bit integer with four decimal places, so 10.12345 travels as 10.1235 and values
    ''' beyond about 922 trillion cannot be marshalled.
    ''' </summary>
    Public Property cDiscAblAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTADISC.cDiscAblAmt
        Get
            cDiscAblAmt = Me.mClass.cDiscAblAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cDiscAblAmt = Value
        End Set
    End Property
    ''' <summary>
    ''' cDiscAmt is marshalled as Currency like cDiscAblAmt, so the same four-decimal rounding and
    ''' range limit apply.
    ''' </summary>
    Public Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTADISC.cDiscAmt
        Get
            cDiscAmt = Me.mClass.cDiscAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cDiscAmt = Value
        End Set
    End Property
    ''' <summary>
    ''' sngDiscPerc is a Single, so about seven significant digits survive; it is stored
    ''' independently of the amounts, and nothing here recalculates one from another.
    ''' </summary>
    Public Property sngDiscPerc() As Single Implements IMTADISC.sngDiscPerc
        Get
            sngDiscPerc = Me.mClass.sngDiscPerc
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngDiscPerc = Value
        End Set
    End Property
    Public Property dDiscDue() As Integer Implements IMTADISC.dDiscDue
        Get
            dDiscDue = Me.mClass.dDiscDue
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dDiscDue = Value
        End Set
    End Property
    ''' <summary>
    ''' iDiscDays is a Short, so values outside -32768 to 32767 raise an overflow before they reach
    ''' mClass.
    ''' </summary>
    Public Property iDiscDays() As Short Implements IMTADISC.iDiscDays
        Get
            iDiscDays = Me.mClass.iDiscDays
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iDiscDays = Value
        End Set
    End Property
    ''' <summary>
    ''' The index x goes straight to mClass.dApprovedOn with no bounds check here, so the range of
    ''' valid indexes is whatever mClass allows and an out-of-range index fails there.
    ''' </summary>
    Public Property dApprovedOn(ByVal x As Integer) As Integer Implements IMTADISC.dApprovedOn
        Get
            dApprovedOn = Me.mClass.dApprovedOn(x)
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dApprovedOn(x) = Value
        End Set
    End Property

    Public Sub New()
        ' mFile has to be created first because mClass is fetched from it; swapping these two
        ' lines would call ClassBuffer on Nothing and throw.
        Me.mFile = New MTADISCFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTADISC.RecordLengthIsValid
        ' Returns True only when the length mFile reports equals the record length mClass
        ' declares, so False means the record layout and the opened file disagree.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTADISC.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTADISC Implements IMTADISC.Clone
        ' The new table builds its own MTADISCFile in its constructor, so the clone and this table
        ' share no file object.
        Dim NewTable As New MTADISC
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTADISC.CRC
        ' Calculated from the record currently in mClass, not read from the file, so unsaved
        ' property changes change the result.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTADISC.TableName
        Get
            ' TableName, Count and Length are read from mFile on every access; this wrapper caches
            ' none of them.
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTADISC.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTADISC.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTADISC.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTADISC.Open
        ' The optional arguments keep their declared defaults and are passed to mFile unchanged;
        ' the Boolean result is mFile's own.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTADISC.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lBatch As Integer) Implements IMTADISC.SearchByKey0
        Me.mFile.SearchByKey0(lBatch)
    End Sub
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTADISC.SearchByBatch
        ' Makes exactly the same call as SearchByKey0, taking only the batch number; neither sub
        ' returns a status, so GetLastError is the wrapper's only way to learn how it went.
        Me.mFile.SearchByKey0(lBatch)
    End Sub
    Public Sub PopulateKey0() Implements IMTADISC.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADISC.FindLessOrEqual
        ' Every Find method reassigns mClass from mFile.ClassBuffer() after the call, whether it
        ' succeeded or not, so check the returned Boolean before trusting the properties.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADISC.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADISC.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADISC.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADISC.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADISC.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADISC.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADISC.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTADISC.Update
        ' Hands no record to mFile and does not refresh mClass afterwards, unlike
        ' InsertFromSimilarTable.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTADISC.Insert
        ' Passing Me makes Insert and InsertFromSimilarTable share one insert routine.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTADISC) As Boolean Implements IMTADISC.InsertFromSimilarTable
        ' mFile is given Table.mClass.Clone rather than Table.mClass itself, and mClass is
        ' reassigned from mFile afterwards, so this table shows mFile's buffer while Table keeps
        ' its own record object.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTADISC.Zap
        ' Returns mFile's result and leaves mClass untouched, so the properties still show the
        ' record from before the call.
        Zap = Me.mFile.Zap()
    End Function
End Class
