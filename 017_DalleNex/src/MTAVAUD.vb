' Exposes one record of a Btrieve file as typed properties that read and write the buffer object
' held in mClass, while mFile owns the file handle, key searches and record movement. Search and
' PopulateKey methods only forward their arguments to mFile. Each Find method and the insert path
' reassign mClass from mFile.ClassBuffer afterwards, so property values follow the record the file
' has just reached or written. Open, Close, Update, Zap, ReIndex and the length, count and name
' queries pass straight through to mFile.
Option Strict Off
Option Explicit On

Public Class MTAVAUD
    Implements IMTAVAUD

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAVAUD

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAVAUDFile

    ' Properties
    Public Property lId() As Integer Implements IMTAVAUD.lId
        Get
            ' Reads from whatever object mClass refers to at call time. Because the Find and
            ' insert methods reassign mClass, this returns the field of the record most recently
            ' fetched or inserted.
            lId = Me.mClass.lId
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lId = Value
        End Set
    End Property
    Public Property dtDateTime() As Double Implements IMTAVAUD.dtDateTime
        Get
            dtDateTime = Me.mClass.dtDateTime
        End Get
        Set(ByVal Value As Double)
            Me.mClass.dtDateTime = Value
        End Set
    End Property
    Public Property sUserCode() As String Implements IMTAVAUD.sUserCode
        Get
            sUserCode = Me.mClass.sUserCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUserCode = Value
        End Set
    End Property
    Public Property sProgram() As String Implements IMTAVAUD.sProgram
        Get
            sProgram = Me.mClass.sProgram
        End Get
        Set(ByVal Value As String)
            Me.mClass.sProgram = Value
        End Set
    End Property
    Public Property sEvent() As String Implements IMTAVAUD.sEvent
        Get
            sEvent = Me.mClass.sEvent
        End Get
        Set(ByVal Value As String)
            Me.mClass.sEvent = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTAVAUD.sType
        Get
            sType = Me.mClass.sType
        End Get
        Set(ByVal Value As String)
            Me.mClass.sType = Value
        End Set
    End Property

    ''' <summary>
    ''' The file object is created first because mClass is taken from it. Properties can therefore
    ''' be set on a fresh instance before Open is ever called.
    ''' </summary>
    Public Sub New()
        Try

            Me.mFile = New MTAVAUDFile
            Me.mClass = Me.mFile.ClassBuffer()

        Catch ex As Exception
            ' Any failure in creating the file object or fetching its buffer is rethrown to the
            ' caller.
            Throw ex
        End Try
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAVAUD.RecordLengthIsValid
        ' Compares the length reported by the file with the buffer class's RecordLength. For
        ' example, 120 and 120 give True, while 120 and 118 give False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAVAUD.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    ''' <summary>
    ''' The copy gets its own newly constructed file object, which this method never opens. Only the
    ''' buffer contents are copied into it; the open file stays with this instance.
    ''' </summary>
    Public Function Clone() As IMTAVAUD Implements IMTAVAUD.Clone
        Dim NewTable As MTAVAUD
        NewTable = New MTAVAUD
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAVAUD.CRC
        ' Computed by the buffer class over whichever record mClass holds at call time.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAVAUD.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAVAUD.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAVAUD.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAVAUD.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAVAUD.Open

        ' Returns mFile.Open's Boolean and leaves mClass untouched, so the constructor's buffer
        ' stays current until the first Find or insert.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAVAUD.Close
        Close = Me.mFile.Close
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchById make the identical call, so the two names are interchangeable.
    ''' Neither returns a result nor reassigns mClass.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lId As Integer) Implements IMTAVAUD.SearchByKey0
        Me.mFile.SearchByKey0(lId)
    End Sub
    Public Sub SearchById(ByVal lId As Integer) Implements IMTAVAUD.SearchById
        Me.mFile.SearchByKey0(lId)
    End Sub
    Public Sub PopulateKey0() Implements IMTAVAUD.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    ''' <summary>
    ''' Arguments reach mFile.SearchByKey1 in the order type, user code, id. SearchByTypeUserCodeId
    ''' below makes the same call.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sType As String, ByVal sUserCode As String, ByVal lId As Integer) Implements IMTAVAUD.SearchByKey1
        Me.mFile.SearchByKey1(sType, sUserCode, lId)
    End Sub
    Public Sub SearchByTypeUserCodeId(ByVal sType As String, ByVal sUserCode As String, ByVal lId As Integer) Implements IMTAVAUD.SearchByTypeUserCodeId
        Me.mFile.SearchByKey1(sType, sUserCode, lId)
    End Sub
    Public Sub PopulateKey1() Implements IMTAVAUD.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    ''' <summary>
    ''' Same pattern as key 1, with the program in the second place. SearchByTypeProgramId is its
    ''' alias.
    ''' </summary>
    Public Sub SearchByKey2(ByVal sType As String, ByVal sProgram As String, ByVal lId As Integer) Implements IMTAVAUD.SearchByKey2
        Me.mFile.SearchByKey2(sType, sProgram, lId)
    End Sub
    Public Sub SearchByTypeProgramId(ByVal sType As String, ByVal sProgram As String, ByVal lId As Integer) Implements IMTAVAUD.SearchByTypeProgramId
        Me.mFile.SearchByKey2(sType, sProgram, lId)
    End Sub
    Public Sub PopulateKey2() Implements IMTAVAUD.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub
    ''' <summary>
    ''' Takes the Double date-time unchanged. SearchBytDateTime below is an alias for this call.
    ''' </summary>
    Public Sub SearchByKey3(ByVal dtDateTime As Double) Implements IMTAVAUD.SearchByKey3
        Me.mFile.SearchByKey3(dtDateTime)
    End Sub
    Public Sub SearchBytDateTime(ByVal dtDateTime As Double) Implements IMTAVAUD.SearchBytDateTime
        Me.mFile.SearchByKey3(dtDateTime)
    End Sub
    Public Sub PopulateKey3() Implements IMTAVAUD.PopulateKey3
        Me.mFile.PopulateKey3()
    End Sub
    ''' <summary>
    ''' Every Find method here returns mFile's Boolean and then reassigns mClass from
    ''' mFile.ClassBuffer, whether or not the Find succeeded. Properties therefore read the file's
    ''' buffer after any Find. LockType defaults to btrLock.None.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVAUD.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVAUD.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVAUD.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVAUD.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVAUD.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVAUD.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVAUD.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVAUD.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' Unlike the Find and insert methods, Update does not reassign mClass afterwards.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAVAUD.Update
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAVAUD.Insert
        ' Inserting this instance goes through the same path as inserting from another table, with
        ' Me as the source.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAVAUD) As Boolean Implements IMTAVAUD.InsertFromSimilarTable
        ' The file receives the result of the source buffer's Clone, not the source's mClass
        ' object. Table is typed as MTAVAUD, so its Friend mClass is reachable here.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' mClass is reassigned from the file whatever Insert returned, so properties then reflect
        ' the buffer the file holds after the attempt.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAVAUD.Zap
        ' Forwards to mFile.Zap and returns its Boolean; mClass is not reassigned.
        Zap = Me.mFile.Zap()
    End Function
End Class
