Option Strict Off
Option Explicit On

''' <summary>
''' Wraps the EC sales list return table (MTAECSRT). The properties read and write the current
''' record in mClass, and database calls go through mFile.
''' </summary>
Public Class MTAECSRT
    Implements IMTAECSRT

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAECSRT

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAECSRTFile

    ' Properties
    Public Property lRecordId() As Integer Implements IMTAECSRT.lRecordId
        Get
            ' Reads from mClass, so the value belongs to whichever record the constructor, the
            ' last Find or the last Insert left there.
            lRecordId = Me.mClass.lRecordId
        End Get
        Set(ByVal Value As Integer)
            ' lRecordId is the only value SearchByKey0 and SearchByRecordId take; setting it
            ' changes only the in-memory record until Update or Insert.
            Me.mClass.lRecordId = Value
        End Set
    End Property
    Public Property sPeriodRef() As String Implements IMTAECSRT.sPeriodRef
        Get
            ' sPeriodRef is the sole value of key 1 and the first of the two values of key 2.
            sPeriodRef = Me.mClass.sPeriodRef
        End Get
        Set(ByVal Value As String)
            Me.mClass.sPeriodRef = Value
        End Set
    End Property
    Public Property dDatePrepared() As Integer Implements IMTAECSRT.dDatePrepared
        Get
            ' Held as an Integer, not a DateTime, as are the other date properties of this class,
            ' so callers convert these values themselves.
            dDatePrepared = Me.mClass.dDatePrepared
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dDatePrepared = Value
        End Set
    End Property
    Public Property sECSLCancelled() As String Implements IMTAECSRT.sECSLCancelled
        Get
            ' A String rather than a Boolean, and it is the second value of key 2, after
            ' sPeriodRef.
            sECSLCancelled = Me.mClass.sECSLCancelled
        End Get
        Set(ByVal Value As String)
            Me.mClass.sECSLCancelled = Value
        End Set
    End Property
    Public Property sCancelledBy() As String Implements IMTAECSRT.sCancelledBy
        Get
            sCancelledBy = Me.mClass.sCancelledBy
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCancelledBy = Value
        End Set
    End Property
    Public Property dDateCancelled() As Integer Implements IMTAECSRT.dDateCancelled
        Get
            dDateCancelled = Me.mClass.dDateCancelled
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dDateCancelled = Value
        End Set
    End Property
    Public Property sNotes() As String Implements IMTAECSRT.sNotes
        Get
            sNotes = Me.mClass.sNotes
        End Get
        Set(ByVal Value As String)
            Me.mClass.sNotes = Value
        End Set
    End Property
    Public Property dStartDate() As Integer Implements IMTAECSRT.dStartDate
        Get
            dStartDate = Me.mClass.dStartDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dStartDate = Value
        End Set
    End Property
    Public Property dEndDate() As Integer Implements IMTAECSRT.dEndDate
        Get
            dEndDate = Me.mClass.dEndDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dEndDate = Value
        End Set
    End Property
    Public Property sPreparedBy() As String Implements IMTAECSRT.sPreparedBy
        Get
            sPreparedBy = Me.mClass.sPreparedBy
        End Get
        Set(ByVal Value As String)
            Me.mClass.sPreparedBy = Value
        End Set
    End Property
    Public Property sFileMethod() As String Implements IMTAECSRT.sFileMethod
        Get
            sFileMethod = Me.mClass.sFileMethod
        End Get
        Set(ByVal Value As String)
            Me.mClass.sFileMethod = Value
        End Set
    End Property
    Public Property dDateFiled() As Integer Implements IMTAECSRT.dDateFiled
        Get
            dDateFiled = Me.mClass.dDateFiled
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dDateFiled = Value
        End Set
    End Property
    Public Property sFiledBy() As String Implements IMTAECSRT.sFiledBy
        Get
            sFiledBy = Me.mClass.sFiledBy
        End Get
        Set(ByVal Value As String)
            Me.mClass.sFiledBy = Value
        End Set
    End Property
    Public Property sLegacy() As String Implements IMTAECSRT.sLegacy
        Get
            sLegacy = Me.mClass.sLegacy
        End Get
        Set(ByVal Value As String)
            Me.mClass.sLegacy = Value
        End Set
    End Property
    Public Property sLegacyHasBeenCalculated() As String Implements IMTAECSRT.sLegacyHasBeenCalculated
        Get
            sLegacyHasBeenCalculated = Me.mClass.sLegacyHasBeenCalculated
        End Get
        Set(ByVal Value As String)
            Me.mClass.sLegacyHasBeenCalculated = Value
        End Set
    End Property

    ''' <summary>
    ''' Each instance creates its own file object and takes its record buffer as mClass, so the
    ''' properties work even before Open.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTAECSRTFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAECSRT.RecordLengthIsValid
        ' True only when the file object's reported length matches the record class's length; for
        ' example, 118 against 120 gives False, because the record layout and the file differ.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAECSRT.GetLastError
        ' Open, Close and the Find methods return only True or False, so the file object's last
        ' error code read here is the way to learn why one failed.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTAECSRT Implements IMTAECSRT.Clone
        ' The new instance has its own file object from its constructor, so nothing but the record
        ' contents is shared with this instance.
        Dim NewTable As New MTAECSRT
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAECSRT.CRC
        ' Worked out by the record class over the current mClass, so the value changes when a Find
        ' loads another record.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAECSRT.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAECSRT.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAECSRT.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAECSRT.ReIndex
        ' Forwards to the file object and returns its Boolean; mClass is left untouched.
        ReIndex = Me.mFile.ReIndex
    End Function

    ''' <summary>
    ''' FileName defaults to an empty string, OpenMode to btrOpen.Normal and TrxID to
    ''' eTrxIDs.eTrxNone, and all four values go to the file object unchanged.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAECSRT.Open
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    ''' <summary>
    ''' mClass is not cleared here, so the properties still read the last record after closing.
    ''' </summary>
    Public Function Close() As Boolean Implements IMTAECSRT.Close
        Close = Me.mFile.Close
    End Function
    ''' <summary>
    ''' SearchByRecordId below calls the same file method, so the two names are interchangeable.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lRecordId As Integer) Implements IMTAECSRT.SearchByKey0
        Me.mFile.SearchByKey0(lRecordId)
    End Sub
    Public Sub SearchByRecordId(ByVal lRecordId As Integer) Implements IMTAECSRT.SearchByRecordId
        Me.mFile.SearchByKey0(lRecordId)
    End Sub
    ''' <summary>
    ''' Takes no values; building key 0 is left to the file object's own state, whereas SearchByKey0
    ''' is handed the record id.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAECSRT.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    ''' <summary>
    ''' SearchByPeriodRef forwards to this same file method, giving a second name for the key 1
    ''' search.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sPeriodRef As String) Implements IMTAECSRT.SearchByKey1
        Me.mFile.SearchByKey1(sPeriodRef)
    End Sub
    Public Sub SearchByPeriodRef(ByVal sPeriodRef As String) Implements IMTAECSRT.SearchByPeriodRef
        Me.mFile.SearchByKey1(sPeriodRef)
    End Sub
    Public Sub PopulateKey1() Implements IMTAECSRT.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    ''' <summary>
    ''' Key 2 takes the period reference first and the cancelled flag second;
    ''' SearchByPeriodRefECSLCancelled passes them in the same order.
    ''' </summary>
    Public Sub SearchByKey2(ByVal sPeriodRef As String, ByVal sECSLCancelled As String) Implements IMTAECSRT.SearchByKey2
        Me.mFile.SearchByKey2(sPeriodRef, sECSLCancelled)
    End Sub
    Public Sub SearchByPeriodRefECSLCancelled(ByVal sPeriodRef As String, ByVal sECSLCancelled As String) Implements IMTAECSRT.SearchByPeriodRefECSLCancelled
        Me.mFile.SearchByKey2(sPeriodRef, sECSLCancelled)
    End Sub
    ''' <summary>
    ''' There is one Populate method for each of keys 0, 1 and 2, and none of them takes values.
    ''' </summary>
    Public Sub PopulateKey2() Implements IMTAECSRT.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub

    ''' <summary>
    ''' The Find methods accept only a lock type, defaulting to btrLock.None, so any key they search
    ''' by is state already held in the file object.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAECSRT.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        ' mClass is fetched again whatever the result, so after a failed Find the properties read
        ' whatever the file object's buffer then holds; every Find here repeats this.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAECSRT.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAECSRT.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAECSRT.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAECSRT.FindExact
        ' A False result gives no reason by itself; GetLastError reports the file object's code.
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAECSRT.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAECSRT.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAECSRT.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTAECSRT.Update
        ' Writes through the file object but does not fetch mClass again, so the properties keep
        ' reading the same object.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAECSRT.Insert
        ' Routes through InsertFromSimilarTable with Me, so the record assembled through the
        ' property setters is what gets inserted.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAECSRT) As Boolean Implements IMTAECSRT.InsertFromSimilarTable
        ' Table.mClass is readable here because the field is Friend; passing another MTAECSRT
        ' copies that instance's current record into this file.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' After the insert the properties read the file object's buffer, because mClass is fetched
        ' again from it regardless of the result.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAECSRT.Zap
        ' Forwards to the file object without fetching mClass again.
        Zap = Me.mFile.Zap()
    End Function
End Class
