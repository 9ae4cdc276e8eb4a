Option Strict Off
Option Explicit On

''' <summary>
''' Wraps the account notes table (MTACSNOT). The properties read and write the current record in
''' mClass, and database calls go through mFile.
''' </summary>
Public Class MTACSNOT
    Implements IMTACSNOT

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTACSNOT

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTACSNOTFile

    ' Properties
    Public Property sLedger() As String Implements IMTACSNOT.sLedger
        Get
            ' Returns the ledger field of the record mClass holds at call time. Find and insert
            ' methods swap mClass, so this value follows the last record fetched or inserted.
            sLedger = Me.mClass.sLedger
        End Get
        Set(ByVal Value As String)
            ' Only mClass changes here; mFile is not called, so nothing reaches the table from the
            ' assignment itself.
            Me.mClass.sLedger = Value
        End Set
    End Property
    Public Property sCode() As String Implements IMTACSNOT.sCode
        Get
            sCode = Me.mClass.sCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCode = Value
        End Set
    End Property
    Public Property sNotes() As String Implements IMTACSNOT.sNotes
        Get
            sNotes = Me.mClass.sNotes
        End Get
        Set(ByVal Value As String)
            Me.mClass.sNotes = Value
        End Set
    End Property

    Public Sub New()
        ' mFile is built first because the next line asks it for the buffer; with the order
        ' reversed, ClassBuffer would be called on Nothing.
        Me.mFile = New MTACSNOTFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTACSNOT.RecordLengthIsValid
        ' True only when the file's record length equals mClass.RecordLength. A file reporting 200
        ' against a layout of 210 returns False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTACSNOT.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTACSNOT Implements IMTACSNOT.Clone
        ' Constructing a new MTACSNOT gives the copy its own mFile and starting buffer, which the
        ' CopyFrom below then fills from this object's buffer.
        Dim NewTable As New MTACSNOT
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTACSNOT.CRC
        ' The checksum is taken from whatever record mClass holds, so calling it right after a
        ' find checks the fetched record.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTACSNOT.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTACSNOT.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTACSNOT.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTACSNOT.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTACSNOT.Open
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTACSNOT.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal sLedger As String, ByVal sCode As String) Implements IMTACSNOT.SearchByKey0
        ' Key 0 is the pair sLedger then sCode, passed to mFile in that order, and
        ' SearchByLedgerCode below makes the identical call.
        Me.mFile.SearchByKey0(sLedger, sCode)
    End Sub
    Public Sub SearchByLedgerCode(ByVal sLedger As String, ByVal sCode As String) Implements IMTACSNOT.SearchByLedgerCode
        Me.mFile.SearchByKey0(sLedger, sCode)
    End Sub
    Public Sub PopulateKey0() Implements IMTACSNOT.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal sCode As String) Implements IMTACSNOT.SearchByKey1
        ' Key 1 uses sCode alone, so a search by it supplies no ledger; SearchByCode makes the
        ' same call.
        Me.mFile.SearchByKey1(sCode)
    End Sub
    Public Sub SearchByCode(ByVal sCode As String) Implements IMTACSNOT.SearchByCode
        Me.mFile.SearchByKey1(sCode)
    End Sub
    Public Sub PopulateKey1() Implements IMTACSNOT.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACSNOT.FindLessOrEqual
        ' Stores the result first and then re-reads the buffer. The re-read happens even when the
        ' find returns False.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACSNOT.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACSNOT.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACSNOT.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACSNOT.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACSNOT.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACSNOT.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACSNOT.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTACSNOT.Update
        ' Update passes no record to mFile and does not re-read mClass afterwards.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTACSNOT.Insert
        ' Insert reuses InsertFromSimilarTable with Me as the source, so both cases share a single
        ' insert path.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTACSNOT) As Boolean Implements IMTACSNOT.InsertFromSimilarTable
        ' Reads Table.mClass, which is Friend, so the source must be the concrete MTACSNOT. The
        ' clone is set on mFile before Insert so that the insert uses the source's values.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' Re-pointing mClass at mFile's buffer after the insert keeps this object's properties in
        ' step with the inserted record.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTACSNOT.Zap
        ' Zap goes straight to mFile and leaves mClass as it was.
        Zap = Me.mFile.Zap()
    End Function
End Class
