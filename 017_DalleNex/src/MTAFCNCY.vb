Option Strict Off
Option Explicit On

''' <summary>
''' Wraps the currency table (MTAFCNCY). The properties read and write the current record in mClass,
''' and database calls go through mFile.
''' </summary>
Public Class MTAFCNCY
    Implements IMTAFCNCY

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAFCNCY

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAFCNCYFile

    ' Properties
    Public Property sCode() As String Implements IMTAFCNCY.sCode
        Get
            ' Every getter and setter in this class goes straight to mClass with no checking or
            ' conversion. A setter only changes the record held in memory, and a getter reads
            ' whichever record object mClass points at after the last Find or insert.
            sCode = Me.mClass.sCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCode = Value
        End Set
    End Property
    Public Property sName() As String Implements IMTAFCNCY.sName
        Get
            sName = Me.mClass.sName
        End Get
        Set(ByVal Value As String)
            Me.mClass.sName = Value
        End Set
    End Property
    Public Property dblBase() As Double Implements IMTAFCNCY.dblBase
        Get
            dblBase = Me.mClass.dblBase
        End Get
        Set(ByVal Value As Double)
            Me.mClass.dblBase = Value
        End Set
    End Property
    Public Property dblEuro() As Double Implements IMTAFCNCY.dblEuro
        Get
            dblEuro = Me.mClass.dblEuro
        End Get
        Set(ByVal Value As Double)
            Me.mClass.dblEuro = Value
        End Set
    End Property
    Public Property sDataSource() As String Implements IMTAFCNCY.sDataSource
        Get
            sDataSource = Me.mClass.sDataSource
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDataSource = Value
        End Set
    End Property
    Public Property sWho() As String Implements IMTAFCNCY.sWho
        Get
            sWho = Me.mClass.sWho
        End Get
        Set(ByVal Value As String)
            Me.mClass.sWho = Value
        End Set
    End Property
    Public Property lTimesUsed() As Integer Implements IMTAFCNCY.lTimesUsed
        Get
            lTimesUsed = Me.mClass.lTimesUsed
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lTimesUsed = Value
        End Set
    End Property
    ''' <summary>
    ''' The update date and time are plain Integer values. This class does no formatting or
    ''' validation, so callers supply and read them exactly in the form the record class stores.
    ''' </summary>
    Public Property dDateUpdated() As Integer Implements IMTAFCNCY.dDateUpdated
        Get
            dDateUpdated = Me.mClass.dDateUpdated
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dDateUpdated = Value
        End Set
    End Property
    Public Property tTimeUpdated() As Integer Implements IMTAFCNCY.tTimeUpdated
        Get
            tTimeUpdated = Me.mClass.tTimeUpdated
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.tTimeUpdated = Value
        End Set
    End Property
    Public Property sIsEZ() As String Implements IMTAFCNCY.sIsEZ
        Get
            sIsEZ = Me.mClass.sIsEZ
        End Get
        Set(ByVal Value As String)
            Me.mClass.sIsEZ = Value
        End Set
    End Property
    Public Property sTri() As String Implements IMTAFCNCY.sTri
        Get
            sTri = Me.mClass.sTri
        End Get
        Set(ByVal Value As String)
            Me.mClass.sTri = Value
        End Set
    End Property
    Public Property sECCode() As String Implements IMTAFCNCY.sECCode
        Get
            sECCode = Me.mClass.sECCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sECCode = Value
        End Set
    End Property
    ''' <summary>
    ''' The value is a Short, and Option Strict is off, so a wider number outside the Short range
    ''' fails at the implicit conversion before mClass is touched. For example, 40000 passed from an
    ''' Integer raises an overflow.
    ''' </summary>
    Public Property iDecPlaces() As Short Implements IMTAFCNCY.iDecPlaces
        Get
            iDecPlaces = Me.mClass.iDecPlaces
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iDecPlaces = Value
        End Set
    End Property
    Public Property sUnit() As String Implements IMTAFCNCY.sUnit
        Get
            sUnit = Me.mClass.sUnit
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUnit = Value
        End Set
    End Property
    Public Property sDivision() As String Implements IMTAFCNCY.sDivision
        Get
            sDivision = Me.mClass.sDivision
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDivision = Value
        End Set
    End Property
    Public Property sSymbol() As String Implements IMTAFCNCY.sSymbol
        Get
            sSymbol = Me.mClass.sSymbol
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSymbol = Value
        End Set
    End Property
    Public Property sReserved() As String Implements IMTAFCNCY.sReserved
        Get
            sReserved = Me.mClass.sReserved
        End Get
        Set(ByVal Value As String)
            Me.mClass.sReserved = Value
        End Set
    End Property

    ''' <summary>
    ''' The file object must exist first because mClass is taken from it. Every property
    ''' dereferences mClass, so fields can be read and set as soon as the object is built, even
    ''' before Open.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTAFCNCYFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAFCNCY.RecordLengthIsValid
        ' True only when the length reported by mFile equals the record class's RecordLength. For
        ' example, 120 against 120 gives True, and 118 against 120 gives False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAFCNCY.GetLastError
        ' The code comes from this instance's own mFile, so it reflects only calls made through
        ' this object. A clone has a separate file object and its own error state.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTAFCNCY Implements IMTAFCNCY.Clone
        Dim NewTable As New MTAFCNCY
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        ' The copy is returned through the interface, and its Find, Update and Insert calls act on
        ' its own file object.
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAFCNCY.CRC
        ' The CRC is computed from mClass alone, so it covers the record currently in memory,
        ' including any property values set since the last Find.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAFCNCY.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAFCNCY.Count
        Get
            ' Count is read from mFile on every access, not cached here.
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAFCNCY.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAFCNCY.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAFCNCY.Open
        ' All four arguments pass through unchanged. The defaults supply an empty file name,
        ' normal open mode and no transaction, and how an empty name is resolved is left to mFile.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAFCNCY.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal sCode As String) Implements IMTAFCNCY.SearchByKey0
        ' SearchByKey0 and SearchByCode both call mFile's key 0 search with the code. Neither
        ' reads a record nor reassigns mClass, so the properties change only when a following Find
        ' refreshes mClass.
        Me.mFile.SearchByKey0(sCode)
    End Sub
    Public Sub SearchByCode(ByVal sCode As String) Implements IMTAFCNCY.SearchByCode
        Me.mFile.SearchByKey0(sCode)
    End Sub
    Public Sub PopulateKey0() Implements IMTAFCNCY.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal sIsEZ As String, ByVal sCode As String) Implements IMTAFCNCY.SearchByKey1
        ' SearchByKey1 and SearchByIsEZCode are the same call, and the argument order is IsEZ
        ' first, then code. As with key 0, mClass is left untouched.
        Me.mFile.SearchByKey1(sIsEZ, sCode)
    End Sub
    Public Sub SearchByIsEZCode(ByVal sIsEZ As String, ByVal sCode As String) Implements IMTAFCNCY.SearchByIsEZCode
        Me.mFile.SearchByKey1(sIsEZ, sCode)
    End Sub
    Public Sub PopulateKey1() Implements IMTAFCNCY.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCNCY.FindLessOrEqual
        ' After each Find, mClass is taken again from mFile whether the call succeeded or not.
        ' Without this step the properties could keep reading an older record object. The Boolean
        ' returned is mFile's own result.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCNCY.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCNCY.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCNCY.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCNCY.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCNCY.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCNCY.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCNCY.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTAFCNCY.Update
        ' Unlike Insert, this hands no buffer to mFile and does not refresh mClass afterwards.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAFCNCY.Insert
        ' This instance is passed as its own source, so a plain insert follows the same
        ' clone-then-insert path as copying from another table.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAFCNCY) As Boolean Implements IMTAFCNCY.InsertFromSimilarTable
        ' A clone of the source's record, not the record object itself, becomes mFile's buffer, so
        ' this table's file never holds the source's mClass. The parameter is read through the
        ' Friend field, and passing Nothing raises a NullReferenceException here.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' mClass is re-taken from mFile after the insert, so this instance's properties then read
        ' mFile's buffer rather than the source table's record.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAFCNCY.Zap
        ' Zap goes to mFile without touching mClass, so the properties still return the last
        ' record held in memory afterwards.
        Zap = Me.mFile.Zap()
    End Function
End Class
