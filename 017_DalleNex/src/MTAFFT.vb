Option Strict Off
Option Explicit On

''' <summary>
''' Wraps the MTAFFT table. The properties read and write the current record in mClass, and database
''' calls go through mFile.
''' </summary>
Public Class MTAFFT
    Implements IMTAFFT

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAFFT

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAFFTFile

    ' Properties
    Public Property sCode() As String Implements IMTAFFT.sCode
        Get
            ' All three properties read and write mClass directly, with no checks, so a set value
            ' lives only in memory until Insert or Update.
            sCode = Me.mClass.sCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCode = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTAFFT.sDesc
        Get
            sDesc = Me.mClass.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDesc = Value
        End Set
    End Property
    Public Property sText() As String Implements IMTAFFT.sText
        Get
            sText = Me.mClass.sText
        End Get
        Set(ByVal Value As String)
            Me.mClass.sText = Value
        End Set
    End Property

    ''' <summary>
    ''' mClass comes from the new file object, so it must be created first. Every property needs
    ''' mClass, and they work before Open is called.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTAFFTFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAFFT.RecordLengthIsValid
        ' The result is True only if mFile's Length equals the record's RecordLength. For example,
        ' 80 against 80 is True and 80 against 84 is False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAFFT.GetLastError
        ' The error reflects only calls made through this instance's mFile, not those of a clone.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTAFFT Implements IMTAFFT.Clone
        Dim NewTable As New MTAFFT
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        ' The copy has its own new file object, so its database calls are separate from this
        ' instance's.
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAFFT.CRC
        ' The CRC is worked out from the in-memory record only, so unsaved property changes alter
        ' it.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAFFT.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAFFT.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAFFT.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAFFT.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAFFT.Open
        ' The arguments go to mFile unchanged, and the defaults are an empty file name, normal
        ' mode and no transaction.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAFFT.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal sCode As String) Implements IMTAFFT.SearchByKey0
        ' SearchByKey0 and SearchByCode make the same call. mClass is not touched, so the
        ' properties reflect a new record only after a Find.
        Me.mFile.SearchByKey0(sCode)
    End Sub
    Public Sub SearchByCode(ByVal sCode As String) Implements IMTAFFT.SearchByCode
        Me.mFile.SearchByKey0(sCode)
    End Sub
    Public Sub PopulateKey0() Implements IMTAFFT.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFFT.FindLessOrEqual
        ' mClass is re-taken from mFile after every Find, successful or not, because the
        ' properties read mClass. The other Find methods here do the same.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFFT.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFFT.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFFT.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFFT.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFFT.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFFT.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFFT.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTAFFT.Update
        ' Update passes no buffer to mFile and does not refresh mClass, unlike the insert path.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAFFT.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAFFT) As Boolean Implements IMTAFFT.InsertFromSimilarTable
        ' A clone of the source's record becomes mFile's buffer, not the source's own object. A
        ' source of Nothing fails here with a NullReferenceException.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' mClass then points at mFile's buffer, so the properties read that buffer and not the
        ' source's record. Insert relies on this by passing Me as the source.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAFFT.Zap
        ' mClass is not touched, so the last in-memory record is still readable after the call.
        Zap = Me.mFile.Zap()
    End Function
End Class
