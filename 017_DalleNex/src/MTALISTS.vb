Option Strict Off
Option Explicit On

''' <summary>
''' Wraps the lists table (MTALISTS). The properties read and write the current record in mClass,
''' and database calls go through mFile.
''' </summary>
Public Class MTALISTS
    Implements IMTALISTS

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTALISTS

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTALISTSFile

    ' Properties
    Public Property lUniqueID() As Integer Implements IMTALISTS.lUniqueID
        Get
            ' Getters read mClass, which the constructor, each Find method and
            ' InsertFromSimilarTable rebind to mFile.ClassBuffer(), so a value comes from the
            ' record last loaded there plus any setter changes since.
            lUniqueID = Me.mClass.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            ' The setter changes mClass only and makes no call on mFile.
            Me.mClass.lUniqueID = Value
        End Set
    End Property
    Public Property lTypeID() As Integer Implements IMTALISTS.lTypeID
        Get
            lTypeID = Me.mClass.lTypeID
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lTypeID = Value
        End Set
    End Property
    ''' <summary>
    ''' SearchByKey1 takes lTypeID first and sDesc second, so sDesc is the trailing part of key 1.
    ''' </summary>
    Public Property sDesc() As String Implements IMTALISTS.sDesc
        Get
            sDesc = Me.mClass.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDesc = Value
        End Set
    End Property

    ''' <summary>
    ''' mClass starts as the object the new MTALISTSFile returns from ClassBuffer(), so the
    ''' properties have a record to read before any Find.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTALISTSFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    ''' <summary>
    ''' True only when the two lengths match; for example 120 from mFile and 120 from mClass gives
    ''' True, while 118 against 120 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTALISTS.RecordLengthIsValid
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTALISTS.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    ''' <summary>
    ''' The new instance's mClass comes from its own MTALISTSFile, and CopyFrom fills it from this
    ''' record, so the result carries the same field values but uses a separate file object.
    ''' </summary>
    Public Function Clone() As IMTALISTS Implements IMTALISTS.Clone
        Dim NewTable As New MTALISTS
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    ''' <summary>
    ''' Computed from mClass as it stands, so unsaved setter changes affect the result.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTALISTS.CRC
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTALISTS.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTALISTS.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTALISTS.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTALISTS.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    ''' <summary>
    ''' DataPath and the three optional arguments go to mFile.Open unchanged; callers that omit them
    ''' get btrOpen.Normal and eTrxIDs.eTrxNone.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTALISTS.Open
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTALISTS.Close
        Close = Me.mFile.Close
    End Function
    ''' <summary>
    ''' This and SearchByUniqueID make the same mFile.SearchByKey0 call; neither loads a record, and
    ''' mClass changes only when a Find method runs afterwards.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTALISTS.SearchByKey0
        Me.mFile.SearchByKey0(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTALISTS.SearchByUniqueID
        Me.mFile.SearchByKey0(lUniqueID)
    End Sub
    Public Sub PopulateKey0() Implements IMTALISTS.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    ''' <summary>
    ''' Key 1 takes lTypeID then sDesc; SearchByTypeIDDesc below makes the identical call.
    ''' </summary>
    Public Sub SearchByKey1(ByVal lTypeID As Integer, ByVal sDesc As String) Implements IMTALISTS.SearchByKey1
        Me.mFile.SearchByKey1(lTypeID, sDesc)
    End Sub
    Public Sub SearchByTypeIDDesc(ByVal lTypeID As Integer, ByVal sDesc As String) Implements IMTALISTS.SearchByTypeIDDesc
        Me.mFile.SearchByKey1(lTypeID, sDesc)
    End Sub
    Public Sub PopulateKey1() Implements IMTALISTS.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub

    ''' <summary>
    ''' Each Find method returns mFile's result and then rebinds mClass to mFile.ClassBuffer() even
    ''' when that result is False, so after a failed find the properties show whatever buffer mFile
    ''' holds.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALISTS.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALISTS.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALISTS.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALISTS.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALISTS.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALISTS.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALISTS.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALISTS.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' Unlike Insert and the Find methods, Update passes no buffer to mFile and leaves mClass bound
    ''' as it was.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTALISTS.Update
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTALISTS.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' The source's mClass is cloned before it goes to SetClassBuffer, so the source's own mClass
    ''' field is not reassigned, even when the source is Me as in Insert; afterwards mClass is
    ''' rebound to mFile's buffer whatever the insert returned.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTALISTS) As Boolean Implements IMTALISTS.InsertFromSimilarTable
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' Zap returns mFile's result and, like Update, does not rebind mClass.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTALISTS.Zap
        Zap = Me.mFile.Zap()
    End Function
End Class
