Option Strict Off
Option Explicit On

''' <summary>
''' Wraps the VAT flat rate table (MTAVATFR). The properties read and write the current record in
''' mClass, and database calls go through mFile.
''' </summary>
Public Class MTAVATFR
    Implements IMTAVATFR

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAVATFR

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAVATFRFile

    ' Properties
    Public Property dFromDate() As Integer Implements IMTAVATFR.dFromDate
        Get
            ' Every property here reads and writes the object mClass refers to at the moment of
            ' the call. The find methods and InsertFromSimilarTable reassign mClass, so a value
            ' read comes from the buffer taken at the latest of those calls, or from the
            ' constructor if none has run yet.
            dFromDate = Me.mClass.dFromDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dFromDate = Value
        End Set
    End Property
    ''' <summary>
    ''' The rate is a Single, so it keeps only about seven significant digits: 16.5 is held exactly,
    ''' while 0.1 is stored as the nearest binary fraction.
    ''' </summary>
    Public Property sngFlatRatePerc() As Single Implements IMTAVATFR.sngFlatRatePerc
        Get
            sngFlatRatePerc = Me.mClass.sngFlatRatePerc
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngFlatRatePerc = Value
        End Set
    End Property
    Public Property sUsedForSubmission() As String Implements IMTAVATFR.sUsedForSubmission
        Get
            sUsedForSubmission = Me.mClass.sUsedForSubmission
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUsedForSubmission = Value
        End Set
    End Property
    Public Property sUnused() As String Implements IMTAVATFR.sUnused
        Get
            sUnused = Me.mClass.sUnused
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUnused = Value
        End Set
    End Property

    ''' <summary>
    ''' The file object must exist before its buffer can be taken, so these two lines cannot swap.
    ''' Without the second line, mClass would stay Nothing and every property access would throw a
    ''' NullReferenceException.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTAVATFRFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAVATFR.RecordLengthIsValid
        ' True only when the length the file reports and the record class's RecordLength are
        ' identical; any difference, larger or smaller, gives False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAVATFR.GetLastError
        ' The Boolean results of open, find, insert and the rest carry no error code, so after a
        ' False result the detail is read from mFile here.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTAVATFR Implements IMTAVATFR.Clone
        ' New runs the constructor, so the clone has its own file object and buffer before the
        ' record is copied into it.
        Dim NewTable As New MTAVATFR
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAVATFR.CRC
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAVATFR.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAVATFR.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAVATFR.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAVATFR.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAVATFR.Open
        ' All four arguments reach mFile unchanged, including the defaults for an omitted file
        ' name, open mode and transaction ID.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAVATFR.Close
        Close = Me.mFile.Close
    End Function
    ''' <summary>
    ''' This and SearchByFromDate both pass the date to mFile's key-0 search, so either name has the
    ''' same effect.
    ''' </summary>
    Public Sub SearchByKey0(ByVal dFromDate As Integer) Implements IMTAVATFR.SearchByKey0
        Me.mFile.SearchByKey0(dFromDate)
    End Sub
    Public Sub SearchByFromDate(ByVal dFromDate As Integer) Implements IMTAVATFR.SearchByFromDate
        Me.mFile.SearchByKey0(dFromDate)
    End Sub
    Public Sub PopulateKey0() Implements IMTAVATFR.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATFR.FindLessOrEqual
        ' Each find method takes the same two steps. The file moves with the requested lock, which
        ' defaults to none, and then mClass is re-taken from the file's buffer.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        ' This reassignment runs whether or not the find succeeded, so test the returned Boolean
        ' before reading the properties.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATFR.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATFR.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATFR.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATFR.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATFR.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATFR.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATFR.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTAVATFR.Update
        ' Unlike the insert path, nothing is handed to the file and mClass is not reassigned.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAVATFR.Insert
        ' Insert is InsertFromSimilarTable with this instance as the source, so both share one
        ' insert routine.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAVATFR) As Boolean Implements IMTAVATFR.InsertFromSimilarTable
        ' The buffer is set from the source table's record, passed as its Clone, before
        ' mFile.Insert is called.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' mClass is re-taken afterwards, so after an insert from another table this instance's
        ' properties read the file's buffer rather than their earlier object.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAVATFR.Zap
        Zap = Me.mFile.Zap()
    End Function
End Class
