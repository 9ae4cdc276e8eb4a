''' <summary>
''' A Class to manage the table mtapart.dat.
''' </summary>
Public Class MTAPART
    Implements IMTAPART

    ''' <summary>
    ''' Handler belonging to this instance. Each instance, including each clone, has its own open
    ''' state, position, count and error code.
    ''' </summary>
    Private mvBTI As BTI_MTAPART_HANDLER
    ''' <summary>
    ''' Buffer behind the five properties. It is replaced from the handler after construction, after
    ''' each Find and after each insert. It is Friend so that other instances can reach it during
    ''' Clone and InsertFromSimilarTable.
    ''' </summary>
    Friend myfields As IMTAPARTFields

    Public Sub New()
        Try
            ' The handler must be built before its buffer can be fetched. Any exception is
            ' rethrown, so no instance is returned without one.
            mvBTI = New BTI_MTAPART_HANDLER
            ' Lets the properties be used before Open is called.
            myfields = mvBTI.GetCurrent
        Catch uex As System.Exception
            Throw uex
        End Try
    End Sub

    ''' <summary>
    ''' The value of the field sCode.
    ''' </summary>
    ''' <value>A String</value>
    ''' <returns>A String</returns>
    Public Property sCode() As String Implements IMTAPART.sCode
        Get
            Return myfields.sCode
        End Get
        Set(value As String)
            myfields.sCode = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field iPart.
    ''' </summary>
    ''' <value>An Int16 (Short)</value>
    ''' <returns>An Int16 (Short)</returns>
    Public Property iPart() As Short Implements IMTAPART.iPart
        Get
            ' A Short, so only -32768 to 32767 fits. It is the second part of key 1.
            Return myfields.iPart
        End Get
        Set(value As Short)
            myfields.iPart = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field sPart.
    ''' </summary>
    ''' <value>A String</value>
    ''' <returns>A String</returns>
    Public Property sPart() As String Implements IMTAPART.sPart
        Get
            Return myfields.sPart
        End Get
        Set(value As String)
            myfields.sPart = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field sProdType.
    ''' </summary>
    ''' <value>A String</value>
    ''' <returns>A String</returns>
    Public Property sProdType() As String Implements IMTAPART.sProdType
        Get
            Return myfields.sProdType
        End Get
        Set(value As String)
            myfields.sProdType = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field sngQty.
    ''' </summary>
    ''' <value>A Single (Float)</value>
    ''' <returns>A Single (Float)</returns>
    Public Property sngQty() As Single Implements IMTAPART.sngQty
        Get
            ' A Single keeps about seven significant digits, so a quantity such as 1234.56789 is
            ' held as roughly 1234.568.
            Return myfields.sngQty
        End Get
        Set(value As Single)
            myfields.sngQty = value
        End Set
    End Property

    Public Function RecordLengthIsValid() As Boolean Implements IMTAPART.RecordLengthIsValid
        ' True only when the handler's record length equals the layout's field length. For
        ' example, 90 against 88 gives False.
        Dim result As Boolean = (mvBTI.Length = myfields.GetFieldsLength)
        Return result
    End Function

    Public Function GetLastError() As Integer Implements IMTAPART.GetLastError
        ' Returns the handler's code for its latest call, so read it before making another call.
        Dim result As Integer = mvBTI.GetLastError
        Return result
    End Function

    Public Function Clone() As IMTAPART Implements IMTAPART.Clone
        Dim result As New MTAPART
        ' The copy is constructed normally, with its own unopened handler. Only the field contents
        ' are copied through mvPB, so no file position carries over.
        result.myfields.mvPB.CloneFrom(myfields.mvPB)
        Return result
    End Function

    Public Function CRC() As Integer Implements IMTAPART.CRC
        Return myfields.CRC
    End Function

    Public ReadOnly Property TableName() As String Implements IMTAPART.TableName
        Get
            Return mvBTI.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTAPART.Count
        Get
            Return mvBTI.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTAPART.Length
        Get
            Return mvBTI.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTAPART.ReIndex
        Dim result As Boolean = mvBTI.ReIndex()
        Return result
    End Function

    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.[Normal], Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAPART.Open
        Return mvBTI.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTAPART.Close
        Return mvBTI.Close
    End Function

    Public Sub SearchByKey0(ByVal sCode As String) Implements IMTAPART.SearchByKey0
        ' Key 0 is the code alone. Nothing is returned, and myfields changes only at the next Find
        ' call.
        mvBTI.SearchByKey0(sCode)
    End Sub

    Public Sub SearchByCode(ByVal sCode As String) Implements IMTAPART.SearchByCode
        ' Alias that makes the same call as SearchByKey0.
        mvBTI.SearchByKey0(sCode)
    End Sub

    Public Sub PopulateKey0() Implements IMTAPART.PopulateKey0
        mvBTI.PopulateKey0()
    End Sub

    Public Sub SearchByKey1(ByVal sCode As String, ByVal iPart As Short) Implements IMTAPART.SearchByKey1
        ' Key 1 is the code followed by the Short part number, passed in that order.
        mvBTI.SearchByKey1(sCode, iPart)
    End Sub

    Public Sub SearchByCodePart(ByVal sCode As String, ByVal iPart As Short) Implements IMTAPART.SearchByCodePart
        ' Alias for SearchByKey1 with the same arguments.
        mvBTI.SearchByKey1(sCode, iPart)
    End Sub

    Public Sub PopulateKey1() Implements IMTAPART.PopulateKey1
        mvBTI.PopulateKey1()
    End Sub

    Public Sub SearchByKey2(ByVal sPart As String) Implements IMTAPART.SearchByKey2
        ' Key 2 is the part string alone.
        mvBTI.SearchByKey2(sPart)
    End Sub

    Public Sub SearchByPart(ByVal sPart As String) Implements IMTAPART.SearchByPart
        ' Alias for SearchByKey2.
        mvBTI.SearchByKey2(sPart)
    End Sub

    Public Sub PopulateKey2() Implements IMTAPART.PopulateKey2
        ' Uses only the handler's own state, and myfields is left alone.
        mvBTI.PopulateKey2()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPART.FindLessOrEqual
        ' Each Find method runs the handler search with the given lock, then reloads myfields
        ' whether or not a record was found. Trust the properties only after a True result.
        Dim result As Boolean = mvBTI.FindLessOrEqual(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPART.FindLessThan
        Dim result As Boolean = mvBTI.FindLessThan(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPART.FindLast
        Dim result As Boolean = mvBTI.FindLast(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPART.FindPrevious
        Dim result As Boolean = mvBTI.FindPrevious(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPART.FindExact
        Dim result As Boolean = mvBTI.FindExact(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPART.FindNext
        Dim result As Boolean = mvBTI.FindNext(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPART.FindFirst
        Dim result As Boolean = mvBTI.FindFirst(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPART.FindNearest
        Dim result As Boolean = mvBTI.FindNearest(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function Update() As Boolean Implements IMTAPART.Update
        ' Returns the handler's result. Unlike Insert, it does not reassign myfields.
        Return mvBTI.Update()
    End Function

    Public Function Insert() As Boolean Implements IMTAPART.Insert
        ' Reuses the cross-instance insert with Me as the source.
        Dim result As Boolean = InsertFromSimilarTable(Me)
        Return result
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTAPART) As Boolean Implements IMTAPART.InsertFromSimilarTable
        ' The handler receives a clone of the source's fields rather than its buffer object. The
        ' row goes into this instance's file even when Table is another instance.
        mvBTI.SetCurrent(Table.myfields.Clone)
        Dim result As Boolean = mvBTI.Insert()
        ' Reloaded so that the properties read the handler's current buffer after the insert.
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function Zap() As Boolean Implements IMTAPART.Zap
        ' Forwarded without any check, and the buffer is not refreshed.
        Return mvBTI.Zap()
    End Function

End Class
