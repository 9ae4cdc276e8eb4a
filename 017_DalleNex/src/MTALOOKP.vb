Option Strict Off
Option Explicit On

''' <summary>
''' Wraps the lookup column widths table (MTALOOKP). The properties read and write the current
''' record in mClass, and database calls go through mFile.
''' </summary>
Public Class MTALOOKP
    Implements IMTALOOKP

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTALOOKP

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTALOOKPFile

    ' Properties
    Public Property iIndex() As Short Implements IMTALOOKP.iIndex
        Get
            ' Reads mClass, which the constructor, every Find method and InsertFromSimilarTable
            ' point at mFile.ClassBuffer(); between those calls the value reflects setter changes
            ' made on this instance.
            iIndex = Me.mClass.iIndex
        End Get
        Set(ByVal Value As Short)
            ' Writes go to mClass alone; the setter makes no database call.
            Me.mClass.iIndex = Value
        End Set
    End Property
    Public Property iKey() As Short Implements IMTALOOKP.iKey
        Get
            iKey = Me.mClass.iKey
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iKey = Value
        End Set
    End Property
    ''' <summary>
    ''' sUserCode is the last of the three key 0 parts, after iIndex and iKey, as SearchByKey0 takes
    ''' them.
    ''' </summary>
    Public Property sUserCode() As String Implements IMTALOOKP.sUserCode
        Get
            sUserCode = Me.mClass.sUserCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUserCode = Value
        End Set
    End Property
    ''' <summary>
    ''' x goes straight to mClass.iWidth with no range check here, so which indexes are valid, and
    ''' what an out-of-range x does, is decided by clsMTALOOKP; the getter and setter share that
    ''' behaviour.
    ''' </summary>
    Public Property iWidth(ByVal x As Integer) As Short Implements IMTALOOKP.iWidth
        Get
            iWidth = Me.mClass.iWidth(x)
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iWidth(x) = Value
        End Set
    End Property

    ''' <summary>
    ''' The constructor takes mClass from the new MTALOOKPFile's ClassBuffer(), giving the
    ''' properties a record before any find.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTALOOKPFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    ''' <summary>
    ''' Compares the length mFile reports with mClass.RecordLength; 64 against 64 gives True, 64
    ''' against 66 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTALOOKP.RecordLengthIsValid
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTALOOKP.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    ''' <summary>
    ''' CopyFrom fills the new instance's buffer, which came from its own MTALOOKPFile, so the clone
    ''' holds this record's values but works through a separate file object.
    ''' </summary>
    Public Function Clone() As IMTALOOKP Implements IMTALOOKP.Clone
        Dim NewTable As New MTALOOKP
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    ''' <summary>
    ''' The CRC covers mClass in its current state, so edits made through the setters change it
    ''' before anything is saved.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTALOOKP.CRC
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTALOOKP.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTALOOKP.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTALOOKP.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTALOOKP.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    ''' <summary>
    ''' Arguments pass to mFile.Open unchanged, with btrOpen.Normal and eTrxIDs.eTrxNone used when
    ''' the optional ones are left out.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTALOOKP.Open
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTALOOKP.Close
        Close = Me.mFile.Close
    End Function
    ''' <summary>
    ''' Key 0 is the only key this class searches on, taking iIndex, iKey and sUserCode in that
    ''' order; SearchByIndexKeyUserCode makes the identical call, and neither changes mClass.
    ''' </summary>
    Public Sub SearchByKey0(ByVal iIndex As Short, ByVal iKey As Short, ByVal sUserCode As String) Implements IMTALOOKP.SearchByKey0
        Me.mFile.SearchByKey0(iIndex, iKey, sUserCode)
    End Sub
    Public Sub SearchByIndexKeyUserCode(ByVal iIndex As Short, ByVal iKey As Short, ByVal sUserCode As String) Implements IMTALOOKP.SearchByIndexKeyUserCode
        Me.mFile.SearchByKey0(iIndex, iKey, sUserCode)
    End Sub
    Public Sub PopulateKey0() Implements IMTALOOKP.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub

    ''' <summary>
    ''' The find result comes from mFile, and mClass is then rebound to mFile.ClassBuffer()
    ''' regardless of that result, so check the Boolean before relying on the properties.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALOOKP.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALOOKP.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALOOKP.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALOOKP.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALOOKP.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALOOKP.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALOOKP.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALOOKP.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' Update only returns mFile.Update(); it hands mFile no buffer and does not rebind mClass.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTALOOKP.Update
        Update = Me.mFile.Update()
    End Function
    ''' <summary>
    ''' Insert is InsertFromSimilarTable with Me as the source.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTALOOKP.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' A clone of Table's mClass becomes mFile's buffer for the insert, leaving Table's mClass
    ''' field unreassigned; this lets another MTALOOKP instance supply the record. mClass then
    ''' points at mFile's buffer whether or not the insert succeeded.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTALOOKP) As Boolean Implements IMTALOOKP.InsertFromSimilarTable
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' Zap forwards to mFile and leaves mClass bound as before.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTALOOKP.Zap
        Zap = Me.mFile.Zap()
    End Function
End Class
