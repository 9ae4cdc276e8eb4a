''' <summary>
''' A Class to manage the table mtanldep.dat.
''' </summary>
Public Class MTANLDEP
    Implements IMTANLDEP

    ''' <summary>
    ''' Handler belonging to this instance alone. It keeps the file's open state, position, count
    ''' and last error.
    ''' </summary>
    Private mvBTI As BTI_MTANLDEP_HANDLER
    ''' <summary>
    ''' Buffer behind the two properties. It is reassigned from the handler after construction,
    ''' after every Find and after every insert. It is Friend so that Clone and
    ''' InsertFromSimilarTable can reach another instance's copy.
    ''' </summary>
    Friend myfields As IMTANLDEPFields

    Public Sub New()
        Try
            ' Must run before the buffer can be fetched. A failure is rethrown, so no instance is
            ' returned without a handler.
            mvBTI = New BTI_MTANLDEP_HANDLER
            ' Gives the properties a buffer before Open is called.
            myfields = mvBTI.GetCurrent
        Catch uex As System.Exception
            Throw uex
        End Try
    End Sub

    ''' <summary>
    ''' The value of the field sNLDept.
    ''' </summary>
    ''' <value>A String</value>
    ''' <returns>A String</returns>
    Public Property sNLDept() As String Implements IMTANLDEP.sNLDept
        Get
            Return myfields.sNLDept
        End Get
        Set(value As String)
            ' Changes only the buffer in memory. Call Update or Insert to write it to the file.
            myfields.sNLDept = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field sDescription.
    ''' </summary>
    ''' <value>A String</value>
    ''' <returns>A String</returns>
    Public Property sDescription() As String Implements IMTANLDEP.sDescription
        Get
            Return myfields.sDescription
        End Get
        Set(value As String)
            myfields.sDescription = value
        End Set
    End Property

    Public Function RecordLengthIsValid() As Boolean Implements IMTANLDEP.RecordLengthIsValid
        ' True when the handler's record length equals the layout's field length. For example, 64
        ' against 64 gives True, and 64 against 60 gives False.
        Dim result As Boolean = (mvBTI.Length = myfields.GetFieldsLength)
        Return result
    End Function

    Public Function GetLastError() As Integer Implements IMTANLDEP.GetLastError
        ' Reports the handler's code for its latest call, so read it before making another handler
        ' call.
        Dim result As Integer = mvBTI.GetLastError
        Return result
    End Function

    Public Function Clone() As IMTANLDEP Implements IMTANLDEP.Clone
        Dim result As New MTANLDEP
        ' The clone gets its own new handler, which is not opened. Only the field contents are
        ' copied through mvPB, so no file position carries over.
        result.myfields.mvPB.CloneFrom(myfields.mvPB)
        Return result
    End Function

    Public Function CRC() As Integer Implements IMTANLDEP.CRC
        Return myfields.CRC
    End Function

    Public ReadOnly Property TableName() As String Implements IMTANLDEP.TableName
        Get
            Return mvBTI.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTANLDEP.Count
        Get
            Return mvBTI.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTANLDEP.Length
        Get
            Return mvBTI.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTANLDEP.ReIndex
        Dim result As Boolean = mvBTI.ReIndex()
        Return result
    End Function

    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.[Normal], Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTANLDEP.Open
        Return mvBTI.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTANLDEP.Close
        Return mvBTI.Close
    End Function

    Public Sub SearchByKey0(ByVal sNLDept As String) Implements IMTANLDEP.SearchByKey0
        ' The single key is the department, handed to the handler. myfields stays the same until
        ' the next Find call.
        mvBTI.SearchByKey0(sNLDept)
    End Sub

    Public Sub SearchByNLDept(ByVal sNLDept As String) Implements IMTANLDEP.SearchByNLDept
        ' Alias for SearchByKey0, making the identical call.
        mvBTI.SearchByKey0(sNLDept)
    End Sub

    Public Sub PopulateKey0() Implements IMTANLDEP.PopulateKey0
        ' Takes no arguments and does not touch myfields.
        mvBTI.PopulateKey0()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDEP.FindLessOrEqual
        ' Each Find method searches with the chosen lock, then reloads myfields even when nothing
        ' was found. Check the result before using the properties.
        Dim result As Boolean = mvBTI.FindLessOrEqual(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDEP.FindLessThan
        Dim result As Boolean = mvBTI.FindLessThan(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDEP.FindLast
        Dim result As Boolean = mvBTI.FindLast(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDEP.FindPrevious
        Dim result As Boolean = mvBTI.FindPrevious(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDEP.FindExact
        Dim result As Boolean = mvBTI.FindExact(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDEP.FindNext
        Dim result As Boolean = mvBTI.FindNext(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDEP.FindFirst
        Dim result As Boolean = mvBTI.FindFirst(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDEP.FindNearest
        Dim result As Boolean = mvBTI.FindNearest(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function Update() As Boolean Implements IMTANLDEP.Update
        ' Returns the handler's result. myfields is not reassigned here.
        Return mvBTI.Update()
    End Function

    Public Function Insert() As Boolean Implements IMTANLDEP.Insert
        ' Passes Me so that both kinds of insert share one path.
        Dim result As Boolean = InsertFromSimilarTable(Me)
        Return result
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTANLDEP) As Boolean Implements IMTANLDEP.InsertFromSimilarTable
        ' A clone of the source's fields, not its buffer object, becomes the handler's current
        ' record. The row goes through this instance's handler even when Table is another
        ' instance.
        mvBTI.SetCurrent(Table.myfields.Clone)
        Dim result As Boolean = mvBTI.Insert()
        ' Reloaded so that later property reads use the handler's buffer.
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function Zap() As Boolean Implements IMTANLDEP.Zap
        ' Forwarded with no guard, and the buffer is not refreshed.
        Return mvBTI.Zap()
    End Function

End Class
