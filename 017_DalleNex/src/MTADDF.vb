Option Strict Off
Option Explicit On

''' <summary>
''' Wraps the default discount table (MTADDF). The properties read and write the current record in
''' mClass, and database calls go through mFile.
''' </summary>
Public Class MTADDF
    Implements IMTADDF

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTADDF

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTADDFFile

    ' Properties
    Public Property sSLCode() As String Implements IMTADDF.sSLCode
        Get
            ' Each property reads or writes mClass directly and the setters make no call on mFile,
            ' so a value set here only goes into the record buffer that Update or Insert later
            ' works from.
            sSLCode = Me.mClass.sSLCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSLCode = Value
        End Set
    End Property
    Public Property sPCode() As String Implements IMTADDF.sPCode
        Get
            sPCode = Me.mClass.sPCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sPCode = Value
        End Set
    End Property
    ''' <summary>
    ''' sngDiscPer is a Single, so only about seven significant digits survive; a value such as
    ''' 12.345678 can read back slightly different.
    ''' </summary>
    Public Property sngDiscPer() As Single Implements IMTADDF.sngDiscPer
        Get
            sngDiscPer = Me.mClass.sngDiscPer
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngDiscPer = Value
        End Set
    End Property

    Public Sub New()
        ' mFile has to be created first because mClass is fetched from it; swapping these two
        ' lines would call ClassBuffer on Nothing and throw.
        Me.mFile = New MTADDFFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTADDF.RecordLengthIsValid
        ' Returns True only when the length mFile reports equals the record length mClass
        ' declares, so False means the record layout and the opened file disagree.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTADDF.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTADDF Implements IMTADDF.Clone
        ' The new table builds its own MTADDFFile in its constructor, so the clone and this table
        ' share no file object.
        Dim NewTable As New MTADDF
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTADDF.CRC
        ' Calculated from the record currently in mClass, not read from the file, so unsaved
        ' property changes change the result.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTADDF.TableName
        Get
            ' TableName, Count and Length are read from mFile on every access; this wrapper caches
            ' none of them.
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTADDF.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTADDF.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTADDF.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTADDF.Open
        ' The optional arguments keep their declared defaults and are passed to mFile unchanged;
        ' the Boolean result is mFile's own.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTADDF.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal sSLCode As String, ByVal sPCode As String) Implements IMTADDF.SearchByKey0
        Me.mFile.SearchByKey0(sSLCode, sPCode)
    End Sub
    ''' <summary>
    ''' Makes exactly the same call as SearchByKey0; neither sub returns a status, so GetLastError
    ''' is the wrapper's only way to learn how it went.
    ''' </summary>
    Public Sub SearchBySLCodePCode(ByVal sSLCode As String, ByVal sPCode As String) Implements IMTADDF.SearchBySLCodePCode
        Me.mFile.SearchByKey0(sSLCode, sPCode)
    End Sub
    Public Sub PopulateKey0() Implements IMTADDF.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADDF.FindLessOrEqual
        ' Every Find method reassigns mClass from mFile.ClassBuffer() after the call, whether it
        ' succeeded or not, so check the returned Boolean before trusting the properties.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADDF.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADDF.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADDF.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADDF.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADDF.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADDF.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADDF.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTADDF.Update
        ' Hands no record to mFile and does not refresh mClass afterwards, unlike
        ' InsertFromSimilarTable.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTADDF.Insert
        ' Passing Me makes Insert and InsertFromSimilarTable share one insert routine.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTADDF) As Boolean Implements IMTADDF.InsertFromSimilarTable
        ' mFile is given Table.mClass.Clone rather than Table.mClass itself, and mClass is
        ' reassigned from mFile afterwards, so this table ends up showing mFile's buffer while
        ' Table keeps its own record object.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTADDF.Zap
        ' Returns mFile's result and leaves mClass untouched, so the properties still show the
        ' record from before the call.
        Zap = Me.mFile.Zap()
    End Function
End Class
