Option Strict Off
Option Explicit On

''' <summary>
''' Wraps the form settings table (MTAPRF). The properties read and write the current record in
''' mClass, and database calls go through mFile.
''' </summary>
Public Class MTAPRF
    Implements IMTAPRF

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAPRF

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAPRFFile

    ' Properties
    Public Property sUserCode() As String Implements IMTAPRF.sUserCode
        Get
            ' Each property reads or writes Me.mClass at the moment of the call, with no caching.
            ' Values therefore follow whichever record the last Find or Insert placed in mClass.
            ' Setters pass whatever is assigned without checking it.
            sUserCode = Me.mClass.sUserCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUserCode = Value
        End Set
    End Property
    Public Property sFormName() As String Implements IMTAPRF.sFormName
        Get
            sFormName = Me.mClass.sFormName
        End Get
        Set(ByVal Value As String)
            Me.mClass.sFormName = Value
        End Set
    End Property
    Public Property sRemember() As String Implements IMTAPRF.sRemember
        Get
            sRemember = Me.mClass.sRemember
        End Get
        Set(ByVal Value As String)
            Me.mClass.sRemember = Value
        End Set
    End Property
    ''' <summary>
    ''' lControlType, lControlIndex and sControlValue each pass x unchecked to mClass, with the
    ''' range fixed by clsMTAPRF. They are separate members, so nothing here keeps the entries at
    ''' one x consistent with each other.
    ''' </summary>
    Public Property lControlType(ByVal x As Integer) As Integer Implements IMTAPRF.lControlType
        Get
            lControlType = Me.mClass.lControlType(x)
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lControlType(x) = Value
        End Set
    End Property
    Public Property lControlIndex(ByVal x As Integer) As Integer Implements IMTAPRF.lControlIndex
        Get
            lControlIndex = Me.mClass.lControlIndex(x)
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lControlIndex(x) = Value
        End Set
    End Property
    Public Property sControlValue(ByVal x As Integer) As String Implements IMTAPRF.sControlValue
        Get
            sControlValue = Me.mClass.sControlValue(x)
        End Get
        Set(ByVal Value As String)
            Me.mClass.sControlValue(x) = Value
        End Set
    End Property

    ''' <summary>
    ''' mFile must exist first because mClass is taken from its ClassBuffer(). Reversing these lines
    ''' would call ClassBuffer on Nothing and throw a NullReferenceException.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTAPRFFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    ''' <summary>
    ''' Returns True only when mFile's Length equals mClass.RecordLength, such as 512 against 512.
    ''' Any difference returns False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPRF.RecordLengthIsValid
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAPRF.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    ''' <summary>
    ''' NewTable's constructor has already given it an mClass from its own mFile, which is why
    ''' CopyFrom can be called on it immediately.
    ''' </summary>
    Public Function Clone() As IMTAPRF Implements IMTAPRF.Clone
        Dim NewTable As New MTAPRF
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    ''' <summary>
    ''' The checksum covers whatever record mClass holds at the call, so it must be taken again
    ''' after a Find, an Insert or a property change.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAPRF.CRC
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAPRF.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAPRF.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAPRF.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    ''' <summary>
    ''' ReIndex returns mFile's result and leaves mClass unchanged.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTAPRF.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    ''' <summary>
    ''' All four arguments, defaults included, reach mFile.Open unchanged.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAPRF.Open
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAPRF.Close
        Close = Me.mFile.Close
    End Function
    ''' <summary>
    ''' Key 0 is the only key in this wrapper and combines sUserCode with sFormName in that order.
    ''' SearchByUserCodeFormName makes the same mFile call, and neither method reassigns mClass.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sUserCode As String, ByVal sFormName As String) Implements IMTAPRF.SearchByKey0
        Me.mFile.SearchByKey0(sUserCode, sFormName)
    End Sub
    Public Sub SearchByUserCodeFormName(ByVal sUserCode As String, ByVal sFormName As String) Implements IMTAPRF.SearchByUserCodeFormName
        Me.mFile.SearchByKey0(sUserCode, sFormName)
    End Sub
    Public Sub PopulateKey0() Implements IMTAPRF.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub

    ''' <summary>
    ''' Each Find returns mFile's Boolean and then reassigns mClass even when the result is False,
    ''' so check the result before reading any property.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRF.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRF.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRF.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRF.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRF.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRF.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRF.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRF.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' Update does not reassign mClass afterwards, unlike the Find methods and Insert.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAPRF.Update
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAPRF.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' Insert calls this with Me. The source's mClass.Clone result becomes mFile's buffer, mFile
    ''' inserts it, and mClass is refreshed from mFile. Passing Nothing for Table throws a
    ''' NullReferenceException.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAPRF) As Boolean Implements IMTAPRF.InsertFromSimilarTable
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' Zap returns mFile's result without refreshing mClass.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAPRF.Zap
        Zap = Me.mFile.Zap()
    End Function
End Class
