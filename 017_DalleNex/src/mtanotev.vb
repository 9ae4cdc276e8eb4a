''' <summary>
''' A Class to manage the table mtanotev.dat.
''' </summary>
Public Class MTANOTEV
    Implements IMTANOTEV

    ''' <summary>
    ''' Handler owned by this instance. Each instance, and each clone, gets its own, along with its
    ''' own open state, position and error code.
    ''' </summary>
    Private mvBTI As BTI_MTANOTEV_HANDLER
    ''' <summary>
    ''' Buffer behind the five properties. The constructor, every Find and every insert replace it
    ''' with the handler's current buffer. It is Friend so that Clone and InsertFromSimilarTable can
    ''' reach it on other instances.
    ''' </summary>
    Friend myfields As IMTANOTEVFields

    Public Sub New()
        Try
            ' Created first because the buffer on the next line depends on it. Any exception is
            ' rethrown, so the caller gets no instance at all.
            mvBTI = New BTI_MTANOTEV_HANDLER
            ' Lets the properties be read and set before the file is opened.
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
    Public Property lNoteId() As Integer Implements IMTANOTEV.lNoteId
        Get
            Return myfields.lNoteId
        End Get
        Set(value As Integer)
            myfields.lNoteId = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field lNoteTypeId.
    ''' </summary>
    ''' <value>An Int32 (Long)</value>
    ''' <returns>An Int32 (Long)</returns>
    Public Property lNoteTypeId() As Integer Implements IMTANOTEV.lNoteTypeId
        Get
            Return myfields.lNoteTypeId
        End Get
        Set(value As Integer)
            myfields.lNoteTypeId = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field lvblength.
    ''' </summary>
    ''' <value>An Int32 (Long)</value>
    ''' <returns>An Int32 (Long)</returns>
    Public Property lvblength() As Integer Implements IMTANOTEV.lvblength
        Get
            ' Stored independently of sText. Nothing here keeps it consistent with the text when
            ' sText is changed, so a caller that sets one sets the other itself.
            Return myfields.lvblength
        End Get
        Set(value As Integer)
            myfields.lvblength = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field lvboffset.
    ''' </summary>
    ''' <value>An Int32 (Long)</value>
    ''' <returns>An Int32 (Long)</returns>
    Public Property lvboffset() As Integer Implements IMTANOTEV.lvboffset
        Get
            ' Like lvblength, it is a plain buffer field. Neither the getter nor the setter
            ' computes or checks it.
            Return myfields.lvboffset
        End Get
        Set(value As Integer)
            myfields.lvboffset = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field sText.
    ''' </summary>
    ''' <value>A String</value>
    ''' <returns>A String</returns>
    Public Property sText() As String Implements IMTANOTEV.sText
        Get
            Return myfields.sText
        End Get
        Set(value As String)
            ' Stores the string only in the buffer. Neither the length nor the offset field is
            ' updated here.
            myfields.sText = value
        End Set
    End Property

    Public Function RecordLengthIsValid() As Boolean Implements IMTANOTEV.RecordLengthIsValid
        ' Compares the handler's record length with the layout's field length. For example, 80
        ' against 80 gives True, and any mismatch gives False.
        Dim result As Boolean = (mvBTI.Length = myfields.GetFieldsLength)
        Return result
    End Function

    Public Function GetLastError() As Integer Implements IMTANOTEV.GetLastError
        ' The code describes the handler's most recent call, so read it straight after the call
        ' that failed.
        Dim result As Integer = mvBTI.GetLastError
        Return result
    End Function

    Public Function Clone() As IMTANOTEV Implements IMTANOTEV.Clone
        Dim result As New MTANOTEV
        ' Only the field contents are copied via mvPB. The clone's handler is newly built and
        ' unopened, so the copy has no file or position.
        result.myfields.mvPB.CloneFrom(myfields.mvPB)
        Return result
    End Function

    Public Function CRC() As Integer Implements IMTANOTEV.CRC
        Return myfields.CRC
    End Function

    Public ReadOnly Property TableName() As String Implements IMTANOTEV.TableName
        Get
            Return mvBTI.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTANOTEV.Count
        Get
            Return mvBTI.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTANOTEV.Length
        Get
            Return mvBTI.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTANOTEV.ReIndex
        Dim result As Boolean = mvBTI.ReIndex()
        Return result
    End Function

    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.[Normal], Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTANOTEV.Open
        Return mvBTI.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTANOTEV.Close
        Return mvBTI.Close
    End Function

    Public Sub SearchByKey0(ByVal lNoteId As Integer) Implements IMTANOTEV.SearchByKey0
        ' Key 0 is the note id. Nothing is returned, and myfields is only reloaded by a later Find
        ' call.
        mvBTI.SearchByKey0(lNoteId)
    End Sub

    Public Sub SearchByNoteId(ByVal lNoteId As Integer) Implements IMTANOTEV.SearchByNoteId
        ' Alias making the same call as SearchByKey0.
        mvBTI.SearchByKey0(lNoteId)
    End Sub

    Public Sub PopulateKey0() Implements IMTANOTEV.PopulateKey0
        mvBTI.PopulateKey0()
    End Sub

    Public Sub SearchByKey1(ByVal lNoteTypeId As Integer, ByVal lNoteId As Integer) Implements IMTANOTEV.SearchByKey1
        ' Key 1 is the note type id followed by the note id. The order matters, because swapping
        ' two Integer arguments still compiles but searches for a different key value.
        mvBTI.SearchByKey1(lNoteTypeId, lNoteId)
    End Sub

    Public Sub SearchByNoteTypeIdNoteId(ByVal lNoteTypeId As Integer, ByVal lNoteId As Integer) Implements IMTANOTEV.SearchByNoteTypeIdNoteId
        ' Alias for SearchByKey1 with the same argument order.
        mvBTI.SearchByKey1(lNoteTypeId, lNoteId)
    End Sub

    Public Sub PopulateKey1() Implements IMTANOTEV.PopulateKey1
        ' Uses only the handler's own state, and myfields is not touched.
        mvBTI.PopulateKey1()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTEV.FindLessOrEqual
        ' Every Find method runs the handler search with the given lock, then reloads myfields
        ' whether or not it succeeded. Only a True result means the properties hold a found
        ' record.
        Dim result As Boolean = mvBTI.FindLessOrEqual(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTEV.FindLessThan
        Dim result As Boolean = mvBTI.FindLessThan(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTEV.FindLast
        Dim result As Boolean = mvBTI.FindLast(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTEV.FindPrevious
        Dim result As Boolean = mvBTI.FindPrevious(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTEV.FindExact
        Dim result As Boolean = mvBTI.FindExact(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTEV.FindNext
        Dim result As Boolean = mvBTI.FindNext(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTEV.FindFirst
        Dim result As Boolean = mvBTI.FindFirst(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTEV.FindNearest
        Dim result As Boolean = mvBTI.FindNearest(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function Update() As Boolean Implements IMTANOTEV.Update
        ' Returns the handler's result without reassigning myfields.
        Return mvBTI.Update()
    End Function

    Public Function Insert() As Boolean Implements IMTANOTEV.Insert
        ' Reuses the cross-instance insert, with this instance as the source.
        Dim result As Boolean = InsertFromSimilarTable(Me)
        Return result
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTANOTEV) As Boolean Implements IMTANOTEV.InsertFromSimilarTable
        ' The handler gets a clone of the source's fields rather than the source's buffer object.
        ' The insert uses this instance's handler and file.
        mvBTI.SetCurrent(Table.myfields.Clone)
        Dim result As Boolean = mvBTI.Insert()
        ' Reloaded so that the properties read the handler's current buffer afterwards.
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function Zap() As Boolean Implements IMTANOTEV.Zap
        ' Forwarded with no check, and myfields is not refreshed.
        Return mvBTI.Zap()
    End Function

End Class
