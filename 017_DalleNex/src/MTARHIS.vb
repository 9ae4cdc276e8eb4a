Option Strict Off
Option Explicit On

''' <summary>
''' Wraps the MTARHIS table. The properties read and write the current record in mClass, and
''' database calls go through mFile.
''' </summary>
Public Class MTARHIS
    Implements IMTARHIS

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTARHIS

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTARHISFile

    ' Properties
    Public Property lUniqueID() As Integer Implements IMTARHIS.lUniqueID
        Get
            ' The getter reads mClass, which is reassigned from mFile.ClassBuffer() after every
            ' Find call and every insert. After such a call, the value comes from the object mFile
            ' hands back, not necessarily from an earlier set on this instance.
            lUniqueID = Me.mClass.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            ' The setter only writes to the record object in mClass. No mFile call is made here.
            Me.mClass.lUniqueID = Value
        End Set
    End Property
    ''' <summary>
    ''' dTrxPostDate and lUniqueID are the two values SearchByKey0 takes, in that order: lUniqueID
    ''' first, then dTrxPostDate.
    ''' </summary>
    Public Property dTrxPostDate() As Integer Implements IMTARHIS.dTrxPostDate
        Get
            dTrxPostDate = Me.mClass.dTrxPostDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dTrxPostDate = Value
        End Set
    End Property
    Public Property lBatchNo() As Integer Implements IMTARHIS.lBatchNo
        Get
            lBatchNo = Me.mClass.lBatchNo
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lBatchNo = Value
        End Set
    End Property
    Public Property dWhoPostDate() As Integer Implements IMTARHIS.dWhoPostDate
        Get
            dWhoPostDate = Me.mClass.dWhoPostDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dWhoPostDate = Value
        End Set
    End Property
    Public Property sWho() As String Implements IMTARHIS.sWho
        Get
            sWho = Me.mClass.sWho
        End Get
        Set(ByVal Value As String)
            Me.mClass.sWho = Value
        End Set
    End Property

    ''' <summary>
    ''' mFile has to be created first because the record object is obtained from it. Every property
    ''' dereferences mClass, so none can be used until this constructor has run.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTARHISFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTARHIS.RecordLengthIsValid
        ' Compares the length mFile reports with the record object's RecordLength. For example, a
        ' file length of 64 against a RecordLength of 60 gives False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTARHIS.GetLastError
        ' Returns mFile's error value, so it describes whichever mFile call ran last through this
        ' instance, including a Find that returned False.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTARHIS Implements IMTARHIS.Clone
        ' Constructing NewTable runs New, so the clone already has its own mFile and record object
        ' before the buffer copy below.
        Dim NewTable As New MTARHIS
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTARHIS.CRC
        ' The checksum covers only the record currently in mClass, so after a Find it describes
        ' the newly fetched record.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTARHIS.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTARHIS.Count
        Get
            ' Count and Length are read from mFile, not from the record in mClass.
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTARHIS.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTARHIS.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTARHIS.Open
        ' All four arguments are passed through unchanged. When omitted, OpenMode is
        ' btrOpen.Normal and TrxID is eTrxIDs.eTrxNone.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTARHIS.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lUniqueID As Integer, ByVal dTrxPostDate As Integer) Implements IMTARHIS.SearchByKey0
        ' This method and SearchByUniqueIDTrxPostDate pass the same two values to
        ' mFile.SearchByKey0, so they behave identically. Neither reassigns mClass; only the Find
        ' methods and inserts do that.
        Me.mFile.SearchByKey0(lUniqueID, dTrxPostDate)
    End Sub
    Public Sub SearchByUniqueIDTrxPostDate(ByVal lUniqueID As Integer, ByVal dTrxPostDate As Integer) Implements IMTARHIS.SearchByUniqueIDTrxPostDate
        Me.mFile.SearchByKey0(lUniqueID, dTrxPostDate)
    End Sub
    Public Sub PopulateKey0() Implements IMTARHIS.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHIS.FindLessOrEqual
        ' The find result is stored before mClass is refreshed. mClass is reassigned even when the
        ' find returns False, so after a miss the properties read whatever buffer mFile then
        ' returns.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHIS.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHIS.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHIS.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHIS.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHIS.FindNext
        ' Follows the same pattern as the other Find methods: the result is taken first, then
        ' mClass is reloaded from mFile regardless of the outcome.
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHIS.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHIS.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTARHIS.Update
        ' Unlike Insert, this hands no buffer to mFile beforehand and does not reassign mClass
        ' afterward.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTARHIS.Insert
        ' Reuses InsertFromSimilarTable with this instance as the source, so the record held in
        ' this object's own mClass is the one inserted.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTARHIS) As Boolean Implements IMTARHIS.InsertFromSimilarTable
        ' Table.mClass is a Friend field, so the argument must be a concrete MTARHIS rather than
        ' any IMTARHIS. The result of its Clone call, not Table.mClass itself, is handed to mFile.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' After the insert, mClass is taken back from mFile. This instance then reflects mFile's
        ' buffer, while Table's own mClass is not reassigned here.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTARHIS.Zap
        Zap = Me.mFile.Zap()
    End Function
End Class
