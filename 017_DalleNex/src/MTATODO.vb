Option Strict Off
Option Explicit On

''' <summary>
''' Wraps the to-do items table (MTATODO). The properties read and write the current record in
''' mClass, and database calls go through mFile.
''' </summary>
Public Class MTATODO
    Implements IMTATODO

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTATODO

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTATODOFile

    ' Properties
    Public Property lUniqueID() As Integer Implements IMTATODO.lUniqueID
        Get
            ' The value is read from the record object mClass currently references. That object is
            ' replaced after each Find or Insert, so the value always reflects the latest of those
            ' calls.
            lUniqueID = Me.mClass.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            ' Setting the ID only changes the buffer. SearchByKey0 takes its own lUniqueID
            ' argument, so assigning this property does not by itself select a record.
            Me.mClass.lUniqueID = Value
        End Set
    End Property
    Public Property dDueDate() As Integer Implements IMTATODO.dDueDate
        Get
            ' The due date is held as an Integer rather than a Date. It belongs to both key1 and
            ' key2, so a change here affects where the record sorts under either key once it is
            ' written.
            dDueDate = Me.mClass.dDueDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dDueDate = Value
        End Set
    End Property
    Public Property lBatch() As Integer Implements IMTATODO.lBatch
        Get
            lBatch = Me.mClass.lBatch
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lBatch = Value
        End Set
    End Property
    Public Property sComplete() As String Implements IMTATODO.sComplete
        Get
            sComplete = Me.mClass.sComplete
        End Get
        Set(ByVal Value As String)
            ' sComplete is the middle part of key2, after sOnHold and before dDueDate.
            Me.mClass.sComplete = Value
        End Set
    End Property
    Public Property sOnHold() As String Implements IMTATODO.sOnHold
        Get
            ' sOnHold leads key2, so records under that key are grouped by this value first.
            sOnHold = Me.mClass.sOnHold
        End Get
        Set(ByVal Value As String)
            Me.mClass.sOnHold = Value
        End Set
    End Property
    Public Property sNotes() As String Implements IMTATODO.sNotes
        Get
            sNotes = Me.mClass.sNotes
        End Get
        Set(ByVal Value As String)
            ' Notes are held as a String in the buffer; this layer applies no length limit before
            ' the value is assigned.
            Me.mClass.sNotes = Value
        End Set
    End Property
    Public Property lVarNoteId() As Integer Implements IMTATODO.lVarNoteId
        Get
            lVarNoteId = Me.mClass.lVarNoteId
        End Get
        Set(ByVal Value As Integer)
            ' This is a plain Integer field in the record; no key here includes it.
            Me.mClass.lVarNoteId = Value
        End Set
    End Property

    Public Sub New()
        Me.mFile = New MTATODOFile
        ' mClass starts as the file object's buffer, so properties can be used before Open or any
        ' Find call.
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTATODO.RecordLengthIsValid
        ' The result is False when the file's reported length differs from the record class's
        ' length. For example, 200 against 196 means the file and this class describe different
        ' layouts.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTATODO.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTATODO Implements IMTATODO.Clone
        ' New MTATODO builds its own MTATODOFile, so the clone and the original never share a file
        ' object.
        Dim NewTable As New MTATODO
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTATODO.CRC
        ' The checksum reflects only the record mClass points at, so it changes after any Set,
        ' Find or Insert.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTATODO.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTATODO.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTATODO.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTATODO.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTATODO.Open
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTATODO.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTATODO.SearchByKey0
        ' Each SearchBy method is a Sub and returns no value. The named alias and SearchByKey0
        ' forward to the same mFile method with the same argument.
        Me.mFile.SearchByKey0(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTATODO.SearchByUniqueID
        Me.mFile.SearchByKey0(lUniqueID)
    End Sub
    Public Sub PopulateKey0() Implements IMTATODO.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal dDueDate As Integer) Implements IMTATODO.SearchByKey1
        ' Key1 uses the due date alone, so several to-do records can share one value of it.
        Me.mFile.SearchByKey1(dDueDate)
    End Sub
    Public Sub SearchByDueDate(ByVal dDueDate As Integer) Implements IMTATODO.SearchByDueDate
        Me.mFile.SearchByKey1(dDueDate)
    End Sub
    Public Sub PopulateKey1() Implements IMTATODO.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    Public Sub SearchByKey2(ByVal sOnHold As String, ByVal sComplete As String, ByVal dDueDate As Integer) Implements IMTATODO.SearchByKey2
        ' The arguments go in the order sOnHold, sComplete, dDueDate. That is not the order the
        ' properties are declared in, and swapping the two String arguments searches a different
        ' key value.
        Me.mFile.SearchByKey2(sOnHold, sComplete, dDueDate)
    End Sub
    Public Sub SearchByOnHoldCompleteDueDate(ByVal sOnHold As String, ByVal sComplete As String, ByVal dDueDate As Integer) Implements IMTATODO.SearchByOnHoldCompleteDueDate
        Me.mFile.SearchByKey2(sOnHold, sComplete, dDueDate)
    End Sub
    Public Sub PopulateKey2() Implements IMTATODO.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub
    Public Sub SearchByKey3(ByVal lBatch As Integer) Implements IMTATODO.SearchByKey3
        ' Key3 uses the batch number alone. SearchByBatch below reaches the same call.
        Me.mFile.SearchByKey3(lBatch)
    End Sub
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTATODO.SearchByBatch
        Me.mFile.SearchByKey3(lBatch)
    End Sub
    Public Sub PopulateKey3() Implements IMTATODO.PopulateKey3
        Me.mFile.PopulateKey3()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATODO.FindLessOrEqual
        ' mClass is rebound even when the find fails, so after False the properties show whatever
        ' the file buffer holds. The same holds for every Find method below.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATODO.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATODO.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATODO.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATODO.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATODO.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATODO.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATODO.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTATODO.Update
        ' Update does not rebind mClass, so the properties keep reading the same object after the
        ' call.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTATODO.Insert
        ' Passing Me makes Insert use the same path as inserting a record taken from another
        ' MTATODO.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTATODO) As Boolean Implements IMTATODO.InsertFromSimilarTable
        ' mFile is given Table.mClass.Clone rather than Table.mClass. Once the insert finishes,
        ' mClass is rebound to the file's buffer.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTATODO.Zap
        ' The call is forwarded directly, with no check or confirmation at this level.
        Zap = Me.mFile.Zap()
    End Function
End Class
