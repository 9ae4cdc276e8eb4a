Option Strict Off
Option Explicit On

''' <summary>
''' Wraps the audit log table (MTASAUD). The properties read and write the current record in mClass,
''' and database calls go through mFile.
''' </summary>
Public Class MTASAUD
    Implements IMTASAUD

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTASAUD

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTASAUDFile

    ' Properties
    Public Property lId() As Integer Implements IMTASAUD.lId
        Get
            ' Reads from the record object mClass references, which each Find method and
            ' InsertFromSimilarTable replace with mFile.ClassBuffer().
            lId = Me.mClass.lId
        End Get
        Set(ByVal Value As Integer)
            ' lId is the first field of Key0 and the last field of Key1 and Key2, so changing it
            ' moves the record's position in all three searches.
            Me.mClass.lId = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as a Double. SearchByKey3 takes the same Double type, so a value read here can be
    ''' passed back to search by it.
    ''' </summary>
    Public Property dtDateTime() As Double Implements IMTASAUD.dtDateTime
        Get
            dtDateTime = Me.mClass.dtDateTime
        End Get
        Set(ByVal Value As Double)
            Me.mClass.dtDateTime = Value
        End Set
    End Property
    ''' <summary>
    ''' sUserCode is the middle field of Key1, between sType and lId.
    ''' </summary>
    Public Property sUserCode() As String Implements IMTASAUD.sUserCode
        Get
            sUserCode = Me.mClass.sUserCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUserCode = Value
        End Set
    End Property
    Public Property sProgram() As String Implements IMTASAUD.sProgram
        Get
            sProgram = Me.mClass.sProgram
        End Get
        Set(ByVal Value As String)
            Me.mClass.sProgram = Value
        End Set
    End Property
    Public Property sEvent() As String Implements IMTASAUD.sEvent
        Get
            sEvent = Me.mClass.sEvent
        End Get
        Set(ByVal Value As String)
            Me.mClass.sEvent = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTASAUD.sType
        Get
            sType = Me.mClass.sType
        End Get
        Set(ByVal Value As String)
            Me.mClass.sType = Value
        End Set
    End Property

    ''' <summary>
    ''' The file object is created before the buffer is requested from it, so these two lines cannot
    ''' be swapped.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTASAUDFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTASAUD.RecordLengthIsValid
        ' False when the file object's Length and the record class's RecordLength differ, for
        ' example 90 against 94.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTASAUD.GetLastError
        ' Call this after a Boolean operation returns False to read the file object's status code.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTASAUD Implements IMTASAUD.Clone
        ' Going through New gives the clone a separate MTASAUDFile of its own.
        Dim NewTable As New MTASAUD
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTASAUD.CRC
        ' The CRC covers mClass as it stands, including values set through the properties since
        ' the last fetch.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTASAUD.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTASAUD.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTASAUD.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTASAUD.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTASAUD.Open
        ' The four arguments go to the file object unchanged.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTASAUD.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lId As Integer, ByVal sType As String) Implements IMTASAUD.SearchByKey0
        ' Key0 takes lId first and sType second.
        Me.mFile.SearchByKey0(lId, sType)
    End Sub
    Public Sub SearchByIdType(ByVal lId As Integer, ByVal sType As String) Implements IMTASAUD.SearchByIdType
        ' Same call as SearchByKey0, under a name listing its fields.
        Me.mFile.SearchByKey0(lId, sType)
    End Sub
    Public Sub PopulateKey0() Implements IMTASAUD.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal sType As String, ByVal sUserCode As String, ByVal lId As Integer) Implements IMTASAUD.SearchByKey1
        ' Key1 takes its fields in the order sType, sUserCode, lId, which differs from the order
        ' of the properties.
        Me.mFile.SearchByKey1(sType, sUserCode, lId)
    End Sub
    Public Sub SearchByTypeUserCodeId(ByVal sType As String, ByVal sUserCode As String, ByVal lId As Integer) Implements IMTASAUD.SearchByTypeUserCodeId
        ' Same call as SearchByKey1.
        Me.mFile.SearchByKey1(sType, sUserCode, lId)
    End Sub
    Public Sub PopulateKey1() Implements IMTASAUD.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    Public Sub SearchByKey2(ByVal sType As String, ByVal sProgram As String, ByVal lId As Integer) Implements IMTASAUD.SearchByKey2
        ' Key2 has the same shape as Key1 but uses sProgram in the middle position.
        Me.mFile.SearchByKey2(sType, sProgram, lId)
    End Sub
    Public Sub SearchByTypeProgramId(ByVal sType As String, ByVal sProgram As String, ByVal lId As Integer) Implements IMTASAUD.SearchByTypeProgramId
        ' Same call as SearchByKey2.
        Me.mFile.SearchByKey2(sType, sProgram, lId)
    End Sub
    Public Sub PopulateKey2() Implements IMTASAUD.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub
    Public Sub SearchByKey3(ByVal dtDateTime As Double) Implements IMTASAUD.SearchByKey3
        ' Key3 takes a single Double, dtDateTime.
        Me.mFile.SearchByKey3(dtDateTime)
    End Sub
    Public Sub SearchBytDateTime(ByVal dtDateTime As Double) Implements IMTASAUD.SearchBytDateTime
        ' SearchBytDateTime is the named form of SearchByKey3 and makes the identical call.
        Me.mFile.SearchByKey3(dtDateTime)
    End Sub
    Public Sub PopulateKey3() Implements IMTASAUD.PopulateKey3
        Me.mFile.PopulateKey3()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASAUD.FindLessOrEqual
        ' mClass is reassigned after the file operation whatever its result, so a failed find
        ' still changes which buffer the properties read.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASAUD.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASAUD.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASAUD.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASAUD.FindExact
        ' Like every Find method here, this stores the file object's Boolean result, then
        ' reassigns mClass.
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASAUD.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASAUD.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASAUD.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTASAUD.Update
        ' No record argument is passed; the file object writes from its own buffer.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTASAUD.Insert
        ' With Me as the source, a plain insert follows the same route as an insert from another
        ' instance.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTASAUD) As Boolean Implements IMTASAUD.InsertFromSimilarTable
        ' The file object is given Table.mClass.Clone. Table is the concrete MTASAUD because
        ' mClass is a Friend field.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' Taking the buffer again after the insert keeps the properties reading what the file
        ' object holds.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTASAUD.Zap
        ' The file object's result is returned, and mClass is left unchanged.
        Zap = Me.mFile.Zap()
    End Function
End Class
