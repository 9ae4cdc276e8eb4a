Option Strict Off
Option Explicit On

''' <summary>
''' Wraps the colour scheme table (MTACSCH). The properties read and write the current record in
''' mClass, and database calls go through mFile.
''' </summary>
Public Class MTACSCH
    Implements IMTACSCH

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTACSCH

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTACSCHFile

    ' Properties
    Public Property lSchemeID() As Integer Implements IMTACSCH.lSchemeID
        Get
            ' Reads from whatever object mClass points at when called. Each Find and
            ' InsertFromSimilarTable reassigns mClass, so the value comes from the record last
            ' fetched or inserted, not from a copy kept by this class.
            lSchemeID = Me.mClass.lSchemeID
        End Get
        Set(ByVal Value As Integer)
            ' The setter changes mClass alone and makes no call on mFile, so the assignment by
            ' itself writes nothing to the table.
            Me.mClass.lSchemeID = Value
        End Set
    End Property
    Public Property sSchemeName() As String Implements IMTACSCH.sSchemeName
        Get
            sSchemeName = Me.mClass.sSchemeName
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSchemeName = Value
        End Set
    End Property
    ''' <summary>
    ''' x and y pass straight through to mClass.lEvenColour with no range check here, so any bounds
    ''' check on the two indices is left to mClass.
    ''' </summary>
    Public Property lEvenColour(ByVal x As Integer, ByVal y As Integer) As Integer Implements IMTACSCH.lEvenColour
        Get
            lEvenColour = Me.mClass.lEvenColour(x, y)
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lEvenColour(x, y) = Value
        End Set
    End Property
    Public Property sSystemScheme() As String Implements IMTACSCH.sSystemScheme
        Get
            sSystemScheme = Me.mClass.sSystemScheme
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSystemScheme = Value
        End Set
    End Property
    Public Property sUnused() As String Implements IMTACSCH.sUnused
        Get
            sUnused = Me.mClass.sUnused
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUnused = Value
        End Set
    End Property

    Public Sub New()
        ' mFile has to exist before the next line, because mClass is taken from it; swapping the
        ' two lines would call ClassBuffer on Nothing.
        Me.mFile = New MTACSCHFile
        ' mClass starts as whatever mFile.ClassBuffer returns, which is the same call each find
        ' and insert makes later. Properties set before any find therefore go into that returned
        ' object.
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTACSCH.RecordLengthIsValid
        ' Compares the open file's record length with the length mClass expects. If mFile.Length
        ' is 120 and mClass.RecordLength is 118, the result is False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTACSCH.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTACSCH Implements IMTACSCH.Clone
        ' New runs the constructor, so NewTable already has its own mFile and a buffer taken from
        ' it before the copy below fills that buffer.
        Dim NewTable As New MTACSCH
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTACSCH.CRC
        ' The checksum is computed by mClass over the record it holds now, so it reflects the
        ' current buffer.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTACSCH.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTACSCH.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTACSCH.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTACSCH.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTACSCH.Open
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTACSCH.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lSchemeID As Integer) Implements IMTACSCH.SearchByKey0
        ' SearchByKey0 and SearchBySchemeID forward the same lSchemeID to mFile.SearchByKey0, so
        ' either name has the same effect.
        Me.mFile.SearchByKey0(lSchemeID)
    End Sub
    Public Sub SearchBySchemeID(ByVal lSchemeID As Integer) Implements IMTACSCH.SearchBySchemeID
        Me.mFile.SearchByKey0(lSchemeID)
    End Sub
    Public Sub PopulateKey0() Implements IMTACSCH.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal sSchemeName As String) Implements IMTACSCH.SearchByKey1
        ' Key 1 takes only sSchemeName, and SearchBySchemeName below forwards to this same
        ' mFile.SearchByKey1 call.
        Me.mFile.SearchByKey1(sSchemeName)
    End Sub
    Public Sub SearchBySchemeName(ByVal sSchemeName As String) Implements IMTACSCH.SearchBySchemeName
        Me.mFile.SearchByKey1(sSchemeName)
    End Sub
    Public Sub PopulateKey1() Implements IMTACSCH.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACSCH.FindLessOrEqual
        ' The result is kept before mClass is refreshed, and the refresh runs whether or not the
        ' find succeeded. After a failed find, the properties show whatever mFile's buffer then
        ' holds.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACSCH.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACSCH.FindLast
        ' Every find in this class follows the same two steps: call mFile, then re-read
        ' ClassBuffer. A new find that skips the re-read would leave mClass pointing at the object
        ' it held before the call.
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACSCH.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACSCH.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACSCH.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACSCH.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACSCH.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTACSCH.Update
        ' Update does not re-read ClassBuffer, unlike the finds and InsertFromSimilarTable, so
        ' mClass stays the same object afterwards.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTACSCH.Insert
        ' Passing Me makes the source and the target the same object, so the record inserted comes
        ' from this object's own mClass.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTACSCH) As Boolean Implements IMTACSCH.InsertFromSimilarTable
        ' The parameter must be the concrete MTACSCH because this line reads its Friend mClass
        ' field. The buffer is set on mFile before Insert runs so that the insert works from the
        ' source's values.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' After the insert, mClass is pointed at the buffer mFile now holds, so this object's
        ' properties follow what was just inserted rather than the object they read before.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTACSCH.Zap
        ' Zap forwards straight to mFile and leaves mClass untouched.
        Zap = Me.mFile.Zap()
    End Function
End Class
