''' <summary>
''' A Class to manage the table mtanldss.dat.
''' </summary>
Public Class MTANLDS
    Implements IMTANLDS

    ''' <summary>
    ''' Handler owned by this instance. Every file operation, the record count, the length and the
    ''' last error pass through it, and each new instance builds its own, so two instances never
    ''' share an open file or a position.
    ''' </summary>
    Private mvBTI As BTI_MTANLDS_HANDLER
    ''' <summary>
    ''' Field buffer that every property reads and writes. The constructor, every Find call and
    ''' every insert replace it with the handler's current buffer, so a reference taken earlier may
    ''' no longer be the one in use. It is Friend, so Clone and InsertFromSimilarTable can reach it
    ''' on other instances.
    ''' </summary>
    Friend myfields As IMTANLDSFields

    Public Sub New()
        Try
            ' The handler is created before anything else, because the field buffer comes from it.
            ' Any exception is rethrown, so the caller never receives an instance without a
            ' handler or a field buffer.
            mvBTI = New BTI_MTANLDS_HANDLER
            ' Taking the handler's buffer now lets the properties work before Open or any Find is
            ' called.
            myfields = mvBTI.GetCurrent
        Catch uex As System.Exception
            Throw uex
        End Try
    End Sub

    ''' <summary>
    ''' The value of the field sType.
    ''' </summary>
    ''' <value>A String</value>
    ''' <returns>A String</returns>
    Public Property sType() As String Implements IMTANLDS.sType
        Get
            Return myfields.sType
        End Get
        Set(value As String)
            myfields.sType = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field sCode.
    ''' </summary>
    ''' <value>A String</value>
    ''' <returns>A String</returns>
    Public Property sCode() As String Implements IMTANLDS.sCode
        Get
            Return myfields.sCode
        End Get
        Set(value As String)
            myfields.sCode = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field sDesc.
    ''' </summary>
    ''' <value>A String</value>
    ''' <returns>A String</returns>
    Public Property sDesc() As String Implements IMTANLDS.sDesc
        Get
            Return myfields.sDesc
        End Get
        Set(value As String)
            myfields.sDesc = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field lNLAcct.
    ''' </summary>
    ''' <param name="x">Subscript for element 2 of the array</param>
    ''' <value>An Int32 (Long)</value>
    ''' <returns>An Int32 (Long)</returns>
    Public Property lNLAcct(ByVal x As Integer) As Integer Implements IMTANLDS.lNLAcct
        Get
            ' The subscript is passed to the field buffer unchanged, with no bounds check here.
            ' Whether an out-of-range x fails depends on the buffer's own array.
            Return myfields.lNLAcct(x)
        End Get
        Set(value As Integer)
            myfields.lNLAcct(x) = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field sNLDept.
    ''' </summary>
    ''' <param name="x">Subscript for element 2 of the array</param>
    ''' <value>A String</value>
    ''' <returns>A String</returns>
    Public Property sNLDept(ByVal x As Integer) As String Implements IMTANLDS.sNLDept
        Get
            Return myfields.sNLDept(x)
        End Get
        Set(value As String)
            ' Writes only into the buffer. Nothing reaches the file until Update or Insert is
            ' called.
            myfields.sNLDept(x) = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field sUnused.
    ''' </summary>
    ''' <value>A String</value>
    ''' <returns>A String</returns>
    Public Property sUnused() As String Implements IMTANLDS.sUnused
        Get
            Return myfields.sUnused
        End Get
        Set(value As String)
            myfields.sUnused = value
        End Set
    End Property

    Public Function RecordLengthIsValid() As Boolean Implements IMTANLDS.RecordLengthIsValid
        ' True only when the handler's record length equals the buffer's total field length. For
        ' example, a handler length of 120 against a field length of 118 gives False.
        Dim result As Boolean = (mvBTI.Length = myfields.GetFieldsLength)
        Return result
    End Function

    Public Function GetLastError() As Integer Implements IMTANLDS.GetLastError
        ' Returns the code the handler holds for its most recent call, so read it straight after
        ' the call whose Boolean came back False.
        Dim result As Integer = mvBTI.GetLastError
        Return result
    End Function

    Public Function Clone() As IMTANLDS Implements IMTANLDS.Clone
        ' The copy is built through the normal constructor, so it gets its own fresh handler, and
        ' Open is not called on it. Only the field contents are copied through mvPB, so the open
        ' state and the record position do not carry over.
        Dim result As New MTANLDS
        result.myfields.mvPB.CloneFrom(myfields.mvPB)
        Return result
    End Function

    Public Function CRC() As Integer Implements IMTANLDS.CRC
        Return myfields.CRC
    End Function

    Public ReadOnly Property TableName() As String Implements IMTANLDS.TableName
        Get
            Return mvBTI.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTANLDS.Count
        Get
            Return mvBTI.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTANLDS.Length
        Get
            Return mvBTI.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTANLDS.ReIndex
        Dim result As Boolean = mvBTI.ReIndex()
        Return result
    End Function

    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.[Normal], Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTANLDS.Open
        Return mvBTI.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTANLDS.Close
        Return mvBTI.Close
    End Function

    Public Sub SearchByKey0(ByVal sType As String, ByVal sCode As String) Implements IMTANLDS.SearchByKey0
        ' Key 0 is type followed by code, passed in that order. Nothing is returned and myfields
        ' is not refreshed, so the property values stay as they are until the next Find call.
        mvBTI.SearchByKey0(sType, sCode)
    End Sub

    Public Sub SearchByTypeCode(ByVal sType As String, ByVal sCode As String) Implements IMTANLDS.SearchByTypeCode
        ' Named alias that makes exactly the same handler call as SearchByKey0. Keep the two in
        ' step if either one changes.
        mvBTI.SearchByKey0(sType, sCode)
    End Sub

    Public Sub PopulateKey0() Implements IMTANLDS.PopulateKey0
        ' Takes no arguments, so the handler works only from its own state. myfields is left
        ' untouched.
        mvBTI.PopulateKey0()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDS.FindLessOrEqual
        ' Every Find method here follows one pattern: run the handler's search with the given
        ' lock, then reload myfields from the handler whether or not a record was found. Check the
        ' returned Boolean before trusting any property value.
        Dim result As Boolean = mvBTI.FindLessOrEqual(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDS.FindLessThan
        Dim result As Boolean = mvBTI.FindLessThan(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDS.FindLast
        Dim result As Boolean = mvBTI.FindLast(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDS.FindPrevious
        Dim result As Boolean = mvBTI.FindPrevious(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDS.FindExact
        Dim result As Boolean = mvBTI.FindExact(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDS.FindNext
        Dim result As Boolean = mvBTI.FindNext(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDS.FindFirst
        Dim result As Boolean = mvBTI.FindFirst(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDS.FindNearest
        Dim result As Boolean = mvBTI.FindNearest(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function Update() As Boolean Implements IMTANLDS.Update
        ' Relies entirely on the handler's state and returns its result. Unlike Insert, it does
        ' not reassign myfields afterwards.
        Return mvBTI.Update()
    End Function

    Public Function Insert() As Boolean Implements IMTANLDS.Insert
        ' Inserting this record reuses the cross-instance path, with Me as the source.
        Dim result As Boolean = InsertFromSimilarTable(Me)
        Return result
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTANLDS) As Boolean Implements IMTANLDS.InsertFromSimilarTable
        ' A clone of the source's fields becomes the handler's current record, so the source's own
        ' buffer object is not handed over. The source may be another instance with a different
        ' handler or file, and the row still goes into this instance's file.
        mvBTI.SetCurrent(Table.myfields.Clone)
        Dim result As Boolean = mvBTI.Insert()
        ' Reloads the buffer after the insert so that later property reads use the handler's
        ' current buffer.
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function Zap() As Boolean Implements IMTANLDS.Zap
        ' Passes straight to the handler with no confirmation or guard. myfields is not refreshed
        ' afterwards.
        Return mvBTI.Zap()
    End Function

End Class
