Option Strict Off
Option Explicit On

''' <summary>
''' Wraps the kit order line table (MTASKORD). The properties read and write the current record in
''' mClass, and database calls go through mFile.
''' </summary>
Public Class MTASKORD
    Implements IMTASKORD

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTASKORD

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTASKORDFile

    ' Properties
    Public Property sCode() As String Implements IMTASKORD.sCode
        Get
            ' The value comes from whatever record object mClass points at now. After any Find or
            ' Insert call, that is the object mFile.ClassBuffer returned, so the value tracks the
            ' most recent call that positioned the table.
            sCode = Me.mClass.sCode
        End Get
        Set(ByVal Value As String)
            ' Only the in-memory record changes here. Nothing reaches the table until a later
            ' Insert or Update call goes through mFile.
            Me.mClass.sCode = Value
        End Set
    End Property
    Public Property sPCode() As String Implements IMTASKORD.sPCode
        Get
            sPCode = Me.mClass.sPCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sPCode = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTASKORD.sDesc
        Get
            sDesc = Me.mClass.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDesc = Value
        End Set
    End Property
    ''' <summary>
    ''' iLine is a Short, so a line number is limited to the range -32768 through 32767.
    ''' </summary>
    Public Property iLine() As Short Implements IMTASKORD.iLine
        Get
            iLine = Me.mClass.iLine
        End Get
        Set(ByVal Value As Short)
            ' Option Strict is off, so a caller passing a wider number is converted implicitly. A
            ' value such as 40000 raises an overflow here and does not wrap.
            Me.mClass.iLine = Value
        End Set
    End Property
    Public Property sByteAlign() As String Implements IMTASKORD.sByteAlign
        Get
            sByteAlign = Me.mClass.sByteAlign
        End Get
        Set(ByVal Value As String)
            Me.mClass.sByteAlign = Value
        End Set
    End Property
    Public Property sngQty() As Single Implements IMTASKORD.sngQty
        Get
            sngQty = Me.mClass.sngQty
        End Get
        Set(ByVal Value As Single)
            ' A Single holds about seven significant digits. For example, assigning 16777217
            ' stores 16777216, so large quantities lose their last units.
            Me.mClass.sngQty = Value
        End Set
    End Property
    Public Property sngDiscPerc() As Single Implements IMTASKORD.sngDiscPerc
        Get
            sngDiscPerc = Me.mClass.sngDiscPerc
        End Get
        Set(ByVal Value As Single)
            ' The percentage is stored exactly as given; this layer does no range check or
            ' scaling.
            Me.mClass.sngDiscPerc = Value
        End Set
    End Property

    Public Sub New()
        Me.mFile = New MTASKORDFile
        ' This binds mClass to the file object's own buffer, so properties can be read and set
        ' before any Open or Find call without a null reference.
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTASKORD.RecordLengthIsValid
        ' The result is True only when the length the file reports equals the length the record
        ' class defines. For example, a file reporting 120 against a buffer length of 118 gives
        ' False, which means the file layout and this class disagree.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTASKORD.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTASKORD Implements IMTASKORD.Clone
        ' New MTASKORD builds a fresh MTASKORDFile, so the clone shares no file object with this
        ' instance.
        Dim NewTable As New MTASKORD
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTASKORD.CRC
        ' The checksum is computed from the record mClass currently points at. It changes after
        ' any property Set, Find or Insert.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTASKORD.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTASKORD.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTASKORD.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTASKORD.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTASKORD.Open
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTASKORD.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal sCode As String, ByVal iLine As Short) Implements IMTASKORD.SearchByKey0
        ' SearchByKey0 and SearchByCodeLine forward the same two arguments, in the same order, to
        ' the same mFile call, so either name can be used.
        Me.mFile.SearchByKey0(sCode, iLine)
    End Sub
    Public Sub SearchByCodeLine(ByVal sCode As String, ByVal iLine As Short) Implements IMTASKORD.SearchByCodeLine
        Me.mFile.SearchByKey0(sCode, iLine)
    End Sub
    Public Sub PopulateKey0() Implements IMTASKORD.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASKORD.FindLessOrEqual
        ' mClass is rebound after the call whether the find succeeded or not. After a False
        ' result, the properties show whatever the file buffer then holds. The same holds for
        ' every Find method below.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASKORD.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASKORD.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASKORD.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASKORD.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASKORD.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASKORD.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASKORD.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTASKORD.Update
        ' Unlike the Find methods and Insert, Update leaves mClass pointing at the same object it
        ' did before the call.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTASKORD.Insert
        ' Passing Me sends this instance's own record through the same path used to insert a
        ' record from another table.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTASKORD) As Boolean Implements IMTASKORD.InsertFromSimilarTable
        ' mFile receives the result of Table.mClass.Clone rather than Table.mClass itself.
        ' Afterwards mClass is rebound, so this instance's properties follow the file's buffer
        ' once the insert is done.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTASKORD.Zap
        ' Nothing here checks or confirms anything before the call is forwarded to mFile.
        Zap = Me.mFile.Zap()
    End Function
End Class
