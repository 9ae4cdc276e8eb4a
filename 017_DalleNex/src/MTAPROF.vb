Option Strict Off
Option Explicit On

''' <summary>
''' Wraps the saved window layout table (MTAPROF). The properties read and write the current record
''' in mClass, and database calls go through mFile.
''' </summary>
Public Class MTAPROF
    Implements IMTAPROF

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAPROF

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAPROFFile

    ' Properties
    Public Property sUser() As String Implements IMTAPROF.sUser
        Get
            ' As in MTAPROD, each property here reads or writes only the in-memory record in
            ' mClass. Changes reach the table only through Update or Insert.
            sUser = Me.mClass.sUser
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUser = Value
        End Set
    End Property
    ''' <summary>
    ''' The names sUser and sProg match the two parameters of SearchByKey0 and SearchByUserProg.
    ''' </summary>
    Public Property sProg() As String Implements IMTAPROF.sProg
        Get
            sProg = Me.mClass.sProg
        End Get
        Set(ByVal Value As String)
            Me.mClass.sProg = Value
        End Set
    End Property
    ''' <summary>
    ''' iTop and iLeft are 32-bit Integers, while iWidth and iHeight are Shorts that hold -32768 to
    ''' 32767. Under Option Strict Off, assigning 40000 to iWidth compiles but throws an
    ''' OverflowException at run time.
    ''' </summary>
    Public Property iTop() As Integer Implements IMTAPROF.iTop
        Get
            iTop = Me.mClass.iTop
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.iTop = Value
        End Set
    End Property
    Public Property iLeft() As Integer Implements IMTAPROF.iLeft
        Get
            iLeft = Me.mClass.iLeft
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.iLeft = Value
        End Set
    End Property
    Public Property iWidth() As Short Implements IMTAPROF.iWidth
        Get
            iWidth = Me.mClass.iWidth
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iWidth = Value
        End Set
    End Property
    Public Property iHeight() As Short Implements IMTAPROF.iHeight
        Get
            iHeight = Me.mClass.iHeight
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iHeight = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as a plain Short; nothing here limits it to particular values.
    ''' </summary>
    Public Property iWindowState() As Short Implements IMTAPROF.iWindowState
        Get
            iWindowState = Me.mClass.iWindowState
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iWindowState = Value
        End Set
    End Property
    Public Property sParmset() As String Implements IMTAPROF.sParmset
        Get
            sParmset = Me.mClass.sParmset
        End Get
        Set(ByVal Value As String)
            Me.mClass.sParmset = Value
        End Set
    End Property
    ''' <summary>
    ''' Read and written like any other field; the name does not stop values being stored here.
    ''' </summary>
    Public Property sUnused() As String Implements IMTAPROF.sUnused
        Get
            sUnused = Me.mClass.sUnused
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUnused = Value
        End Set
    End Property
    ''' <summary>
    ''' The index x is forwarded to mClass unchanged, with no bounds check in this wrapper.
    ''' </summary>
    Public Property lLngParm(ByVal x As Integer) As Integer Implements IMTAPROF.lLngParm
        Get
            lLngParm = Me.mClass.lLngParm(x)
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lLngParm(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' sStrParm also passes its index through unchecked. It is a separate array from lLngParm, and
    ''' nothing here links the two.
    ''' </summary>
    Public Property sStrParm(ByVal x As Integer) As String Implements IMTAPROF.sStrParm
        Get
            sStrParm = Me.mClass.sStrParm(x)
        End Get
        Set(ByVal Value As String)
            Me.mClass.sStrParm(x) = Value
        End Set
    End Property

    ''' <summary>
    ''' The file object is created but not opened; Open must be called separately with a data path.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTAPROFFile
        ' mClass comes from mFile.ClassBuffer(), the same source the Find methods and
        ' InsertFromSimilarTable reassign it from.
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAPROF.RecordLengthIsValid
        ' Returns False when the file's reported length differs from the record layout's length.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAPROF.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTAPROF Implements IMTAPROF.Clone
        ' The new instance gets its own MTAPROFFile, and its buffer is then overwritten by
        ' CopyFrom.
        Dim NewTable As New MTAPROF
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAPROF.CRC
        ' Calculated over the in-memory record, so it includes edits not yet written by Update.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAPROF.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAPROF.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAPROF.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAPROF.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAPROF.Open
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAPROF.Close
        Close = Me.mFile.Close
    End Function
    ''' <summary>
    ''' This table has one search key, made of user then program. SearchByKey0 and SearchByUserProg
    ''' both call mFile.SearchByKey0 and leave mClass unchanged.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sUser As String, ByVal sProg As String) Implements IMTAPROF.SearchByKey0
        Me.mFile.SearchByKey0(sUser, sProg)
    End Sub
    Public Sub SearchByUserProg(ByVal sUser As String, ByVal sProg As String) Implements IMTAPROF.SearchByUserProg
        Me.mFile.SearchByKey0(sUser, sProg)
    End Sub
    Public Sub PopulateKey0() Implements IMTAPROF.PopulateKey0
        ' Takes no arguments, so any key values it uses must already be held by mFile.
        Me.mFile.PopulateKey0()
    End Sub

    ''' <summary>
    ''' Returns the file's result and then reassigns mClass even when the find fails. LockType
    ''' defaults to btrLock.None.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROF.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROF.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROF.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROF.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROF.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROF.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROF.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROF.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTAPROF.Update
        ' Writes from the file object's buffer; mClass is neither passed in nor refreshed here.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAPROF.Insert
        ' Routes through InsertFromSimilarTable with this same object, so the current record is
        ' cloned before the insert.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAPROF) As Boolean Implements IMTAPROF.InsertFromSimilarTable
        ' Giving the file a clone keeps the source table's record separate from the buffer that
        ' gets inserted.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' Re-fetching points the properties at the file's post-insert buffer rather than at the
        ' record object used before.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAPROF.Zap
        ' Forwards to the file object without refreshing mClass.
        Zap = Me.mFile.Zap()
    End Function
End Class
