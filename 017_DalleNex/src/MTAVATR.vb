Option Strict Off
Option Explicit On

''' <summary>
''' Wraps the VAT rate table (MTAVATR). The properties read and write the current record in mClass,
''' and database calls go through mFile.
''' </summary>
Public Class MTAVATR
    Implements IMTAVATR

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAVATR

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAVATRFile

    ' Properties
    Public Property iNum() As Short Implements IMTAVATR.iNum
        Get
            ' Each property is a pass-through to the current mClass, which finds and inserts
            ' reassign. iNum is a 16-bit Short, so values must lie between -32768 and 32767. It is
            ' the same type that SearchByKey0 and SearchByNum take for key 0.
            iNum = Me.mClass.iNum
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iNum = Value
        End Set
    End Property
    Public Property sBASDACode() As String Implements IMTAVATR.sBASDACode
        Get
            sBASDACode = Me.mClass.sBASDACode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sBASDACode = Value
        End Set
    End Property
    ''' <summary>
    ''' A Single holds about seven significant digits, so a rate such as 20 or 13.5 is exact but 0.1
    ''' is only approximate.
    ''' </summary>
    Public Property sngRate() As Single Implements IMTAVATR.sngRate
        Get
            sngRate = Me.mClass.sngRate
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngRate = Value
        End Set
    End Property
    ''' <summary>
    ''' A 32-bit Integer, so values range up to 2147483647.
    ''' </summary>
    Public Property lNLAcct() As Integer Implements IMTAVATR.lNLAcct
        Get
            lNLAcct = Me.mClass.lNLAcct
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lNLAcct = Value
        End Set
    End Property
    Public Property sNLDept() As String Implements IMTAVATR.sNLDept
        Get
            sNLDept = Me.mClass.sNLDept
        End Get
        Set(ByVal Value As String)
            Me.mClass.sNLDept = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTAVATR.sDesc
        Get
            sDesc = Me.mClass.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDesc = Value
        End Set
    End Property
    Public Property sIrlResale() As String Implements IMTAVATR.sIrlResale
        Get
            sIrlResale = Me.mClass.sIrlResale
        End Get
        Set(ByVal Value As String)
            Me.mClass.sIrlResale = Value
        End Set
    End Property
    Public Property sInUse() As String Implements IMTAVATR.sInUse
        Get
            sInUse = Me.mClass.sInUse
        End Get
        Set(ByVal Value As String)
            Me.mClass.sInUse = Value
        End Set
    End Property

    ''' <summary>
    ''' mFile is created first because mClass is taken from its buffer. If the second line were
    ''' removed, mClass would stay Nothing and every property would throw a NullReferenceException.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTAVATRFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAVATR.RecordLengthIsValid
        ' Compares the length the file reports with the record class's RecordLength; only an exact
        ' match returns True.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAVATR.GetLastError
        ' Passes through mFile's last error, the only place a code is available after one of the
        ' Boolean calls returns False.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTAVATR Implements IMTAVATR.Clone
        ' The new instance runs its own constructor, so it has a separate file object and buffer
        ' before the copy.
        Dim NewTable As New MTAVATR
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAVATR.CRC
        ' Calculated from whichever object mClass refers to now, so the value can change after any
        ' find or insert that reassigns it.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAVATR.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAVATR.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAVATR.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAVATR.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAVATR.Open
        ' The arguments are forwarded unchanged, defaults included, and the result is mFile's own
        ' flag.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAVATR.Close
        Close = Me.mFile.Close
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchByNum both call mFile.SearchByKey0 with the same Short, so they are
    ''' interchangeable.
    ''' </summary>
    Public Sub SearchByKey0(ByVal iNum As Short) Implements IMTAVATR.SearchByKey0
        Me.mFile.SearchByKey0(iNum)
    End Sub
    Public Sub SearchByNum(ByVal iNum As Short) Implements IMTAVATR.SearchByNum
        Me.mFile.SearchByKey0(iNum)
    End Sub
    Public Sub PopulateKey0() Implements IMTAVATR.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATR.FindLessOrEqual
        ' The file moves first, using the lock type given (none by default), and then mClass is
        ' re-taken from the file's buffer.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        ' This runs whether the find returned True or False, so check the result before using the
        ' properties.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATR.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATR.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATR.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATR.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATR.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATR.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATR.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTAVATR.Update
        ' No record is passed and mClass keeps its reference; the result is mFile's own flag.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAVATR.Insert
        ' Routes through InsertFromSimilarTable with this instance as the source table.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAVATR) As Boolean Implements IMTAVATR.InsertFromSimilarTable
        ' The file's buffer is set from the source's record, through its Clone, before the insert
        ' call that follows.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' Re-taking the buffer after the insert keeps this instance's properties pointing at what
        ' the file now holds, not at the object they used before.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAVATR.Zap
        ' Goes straight to the file; mClass is not reassigned here.
        Zap = Me.mFile.Zap()
    End Function
End Class
