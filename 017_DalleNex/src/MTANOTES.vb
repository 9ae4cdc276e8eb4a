''' <summary>
''' A Class to manage the table mtannot.dat.
''' </summary>
Public Class MTANOTES
    Implements IMTANOTES

    ''' <summary>
    ''' Handler owned by this instance. It carries the open state, the position, the count and the
    ''' last error, and it is separate for every instance, including clones.
    ''' </summary>
    Private mvBTI As BTI_MTANOTES_HANDLER
    ''' <summary>
    ''' Field buffer behind all seven properties. It is swapped for the handler's current buffer
    ''' after construction, after each Find and after each insert. It is Friend, so other instances
    ''' of this class can read it during Clone and InsertFromSimilarTable.
    ''' </summary>
    Friend myfields As IMTANOTESFields

    Public Sub New()
        Try
            ' The handler must exist before its current buffer can be read on the next line. Any
            ' failure is rethrown, so no half-built instance reaches the caller.
            mvBTI = New BTI_MTANOTES_HANDLER
            ' Gives the properties a buffer to work on before any file is opened.
            myfields = mvBTI.GetCurrent
        Catch uex As System.Exception
            Throw uex
        End Try
    End Sub

    ''' <summary>
    ''' The value of the field lNoteId.
    ''' </summary>
    ''' <value>An Int32 (Long)</value>
    ''' <returns>An Int32 (Long)</returns>
    Public Property lNoteId() As Integer Implements IMTANOTES.lNoteId
        Get
            Return myfields.lNoteId
        End Get
        Set(value As Integer)
            myfields.lNoteId = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field sType.
    ''' </summary>
    ''' <value>A String</value>
    ''' <returns>A String</returns>
    Public Property sType() As String Implements IMTANOTES.sType
        Get
            Return myfields.sType
        End Get
        Set(value As String)
            myfields.sType = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field lBatch.
    ''' </summary>
    ''' <value>An Int32 (Long)</value>
    ''' <returns>An Int32 (Long)</returns>
    Public Property lBatch() As Integer Implements IMTANOTES.lBatch
        Get
            Return myfields.lBatch
        End Get
        Set(value As Integer)
            myfields.lBatch = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field dtDateTime.
    ''' </summary>
    ''' <value>A Double</value>
    ''' <returns>A Double</returns>
    Public Property dtDateTime() As Double Implements IMTANOTES.dtDateTime
        Get
            ' Kept as a Double, not a Date. Callers convert it themselves, and the same Double is
            ' used as a key part in SearchByKey1 and SearchByKey2.
            Return myfields.dtDateTime
        End Get
        Set(value As Double)
            ' Setting any property changes only the in-memory buffer. Call Update or Insert to
            ' write it to the file.
            myfields.dtDateTime = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field sCode.
    ''' </summary>
    ''' <value>A String</value>
    ''' <returns>A String</returns>
    Public Property sCode() As String Implements IMTANOTES.sCode
        Get
            Return myfields.sCode
        End Get
        Set(value As String)
            myfields.sCode = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field sWho.
    ''' </summary>
    ''' <value>A String</value>
    ''' <returns>A String</returns>
    Public Property sWho() As String Implements IMTANOTES.sWho
        Get
            Return myfields.sWho
        End Get
        Set(value As String)
            myfields.sWho = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field sNote.
    ''' </summary>
    ''' <value>A String</value>
    ''' <returns>A String</returns>
    Public Property sNote() As String Implements IMTANOTES.sNote
        Get
            Return myfields.sNote
        End Get
        Set(value As String)
            myfields.sNote = value
        End Set
    End Property

    Public Function RecordLengthIsValid() As Boolean Implements IMTANOTES.RecordLengthIsValid
        ' Compares the file's record length from the handler with the summed field length of the
        ' layout. For example, 300 against 300 gives True, and any difference gives False.
        Dim result As Boolean = (mvBTI.Length = myfields.GetFieldsLength)
        Return result
    End Function

    Public Function GetLastError() As Integer Implements IMTANOTES.GetLastError
        ' The code comes from the handler and covers its latest call, so read it immediately after
        ' a failed Open, Find, Insert or Update.
        Dim result As Integer = mvBTI.GetLastError
        Return result
    End Function

    Public Function Clone() As IMTANOTES Implements IMTANOTES.Clone
        ' The new instance has its own unopened handler. Only the field contents are copied via
        ' mvPB, so the clone holds the same values but no file position.
        Dim result As New MTANOTES
        result.myfields.mvPB.CloneFrom(myfields.mvPB)
        Return result
    End Function

    Public Function CRC() As Integer Implements IMTANOTES.CRC
        Return myfields.CRC
    End Function

    Public ReadOnly Property TableName() As String Implements IMTANOTES.TableName
        Get
            Return mvBTI.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTANOTES.Count
        Get
            Return mvBTI.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTANOTES.Length
        Get
            Return mvBTI.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTANOTES.ReIndex
        Dim result As Boolean = mvBTI.ReIndex()
        Return result
    End Function

    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.[Normal], Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTANOTES.Open
        Return mvBTI.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTANOTES.Close
        Return mvBTI.Close
    End Function

    Public Sub SearchByKey0(ByVal lNoteId As Integer) Implements IMTANOTES.SearchByKey0
        ' Key 0 is the note id alone. The value goes straight to the handler, and myfields stays
        ' unchanged until a Find call reloads it.
        mvBTI.SearchByKey0(lNoteId)
    End Sub

    Public Sub SearchByNoteId(ByVal lNoteId As Integer) Implements IMTANOTES.SearchByNoteId
        ' Alias that makes exactly the same call as SearchByKey0.
        mvBTI.SearchByKey0(lNoteId)
    End Sub

    Public Sub PopulateKey0() Implements IMTANOTES.PopulateKey0
        ' No key values are passed here, so the handler uses its own state. myfields is not
        ' touched.
        mvBTI.PopulateKey0()
    End Sub

    Public Sub SearchByKey1(ByVal sType As String, ByVal lBatch As Integer, ByVal dtDateTime As Double) Implements IMTANOTES.SearchByKey1
        ' Key 1 is three parts in this order: type, batch, then the Double date-time. Swapping the
        ' argument order would change which record the handler looks for.
        mvBTI.SearchByKey1(sType, lBatch, dtDateTime)
    End Sub

    Public Sub SearchByTypeBatchtDateTime(ByVal sType As String, ByVal lBatch As Integer, ByVal dtDateTime As Double) Implements IMTANOTES.SearchByTypeBatchtDateTime
        ' Alias for SearchByKey1 with identical arguments. The name keeps its own spelling and
        ' must not be renamed without changing the interface.
        mvBTI.SearchByKey1(sType, lBatch, dtDateTime)
    End Sub

    Public Sub PopulateKey1() Implements IMTANOTES.PopulateKey1
        mvBTI.PopulateKey1()
    End Sub

    Public Sub SearchByKey2(ByVal sCode As String, ByVal dtDateTime As Double) Implements IMTANOTES.SearchByKey2
        ' Key 2 is code followed by the Double date-time, handed to the handler unchanged.
        mvBTI.SearchByKey2(sCode, dtDateTime)
    End Sub

    Public Sub SearchByCodetDateTime(ByVal sCode As String, ByVal dtDateTime As Double) Implements IMTANOTES.SearchByCodetDateTime
        ' Same call as SearchByKey2, kept as a named alias.
        mvBTI.SearchByKey2(sCode, dtDateTime)
    End Sub

    Public Sub PopulateKey2() Implements IMTANOTES.PopulateKey2
        mvBTI.PopulateKey2()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTES.FindLessOrEqual
        ' Each Find call runs the handler's search with the chosen lock (none by default), then
        ' reloads myfields even when nothing matched. Test the Boolean before reading the
        ' properties.
        Dim result As Boolean = mvBTI.FindLessOrEqual(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTES.FindLessThan
        Dim result As Boolean = mvBTI.FindLessThan(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTES.FindLast
        Dim result As Boolean = mvBTI.FindLast(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTES.FindPrevious
        Dim result As Boolean = mvBTI.FindPrevious(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTES.FindExact
        Dim result As Boolean = mvBTI.FindExact(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTES.FindNext
        Dim result As Boolean = mvBTI.FindNext(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTES.FindFirst
        Dim result As Boolean = mvBTI.FindFirst(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTES.FindNearest
        Dim result As Boolean = mvBTI.FindNearest(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function Update() As Boolean Implements IMTANOTES.Update
        ' Takes no arguments and returns the handler's result. myfields is not reassigned
        ' afterwards, so the same buffer stays in use.
        Return mvBTI.Update()
    End Function

    Public Function Insert() As Boolean Implements IMTANOTES.Insert
        ' Passes Me so that inserting the current record and inserting from another instance share
        ' one path.
        Dim result As Boolean = InsertFromSimilarTable(Me)
        Return result
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTANOTES) As Boolean Implements IMTANOTES.InsertFromSimilarTable
        ' The handler receives a clone of the source's fields rather than the source's buffer
        ' itself. The row is inserted through this instance's handler, even when Table is a
        ' different instance.
        mvBTI.SetCurrent(Table.myfields.Clone)
        Dim result As Boolean = mvBTI.Insert()
        ' Reloads after the insert so that the properties read the handler's current buffer.
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function Zap() As Boolean Implements IMTANOTES.Zap
        ' Forwarded without any guard or prompt, and myfields is left as it was.
        Return mvBTI.Zap()
    End Function

End Class
