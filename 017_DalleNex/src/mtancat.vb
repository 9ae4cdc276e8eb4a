''' <summary>
''' A Class to manage the table mtancat.dat.
''' </summary>
Public Class MTANCAT
    Implements IMTANCAT

    ''' <summary>
    ''' Private handler for this instance only. Opening, searching, counting and error codes all go
    ''' through it.
    ''' </summary>
    Private mvBTI As BTI_MTANCAT_HANDLER
    ''' <summary>
    ''' Field buffer read and written by every property. It is replaced from the handler after
    ''' construction, after each Find and after each insert, so do not hold on to an old reference.
    ''' It is Friend so that other instances can reach it in Clone and InsertFromSimilarTable.
    ''' </summary>
    Friend myfields As IMTANCATFields

    Public Sub New()
        Try
            ' Built first because the buffer on the next line comes from it. An exception here is
            ' rethrown, so the caller never receives an instance without a handler.
            mvBTI = New BTI_MTANCAT_HANDLER
            ' Lets the properties be used before any file is opened.
            myfields = mvBTI.GetCurrent
        Catch uex As System.Exception
            Throw uex
        End Try
    End Sub

    ''' <summary>
    ''' The value of the field sParent.
    ''' </summary>
    ''' <value>A String</value>
    ''' <returns>A String</returns>
    Public Property sParent() As String Implements IMTANCAT.sParent
        Get
            Return myfields.sParent
        End Get
        Set(value As String)
            myfields.sParent = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field iReportOrder.
    ''' </summary>
    ''' <value>An Int16 (Short)</value>
    ''' <returns>An Int16 (Short)</returns>
    Public Property iReportOrder() As Short Implements IMTANCAT.iReportOrder
        Get
            ' A Short, so the value must lie between -32768 and 32767. The same value is the first
            ' part of key 2.
            Return myfields.iReportOrder
        End Get
        Set(value As Short)
            myfields.iReportOrder = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field sCat.
    ''' </summary>
    ''' <value>A String</value>
    ''' <returns>A String</returns>
    Public Property sCat() As String Implements IMTANCAT.sCat
        Get
            Return myfields.sCat
        End Get
        Set(value As String)
            myfields.sCat = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field sDesc.
    ''' </summary>
    ''' <value>A String</value>
    ''' <returns>A String</returns>
    Public Property sDesc() As String Implements IMTANCAT.sDesc
        Get
            Return myfields.sDesc
        End Get
        Set(value As String)
            myfields.sDesc = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field cAmt.
    ''' </summary>
    ''' <param name="x">Subscript for element 2 of the array</param>
    ''' <param name="y">Subscript for element 1 of the array</param>
    ''' <value>A Currency (Decimal)</value>
    ''' <returns>A Currency (Decimal)</returns>
    Public Property cAmt(ByVal x As Integer, ByVal y As Integer) As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal Implements IMTANCAT.cAmt
        Get
            ' Two subscripts, x then y, passed to the buffer in that order without any range
            ' check. Swapping them reads a different cell, or fails if the dimensions differ in
            ' size.
            Return myfields.cAmt(x, y)
        End Get
        Set(<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> value As Decimal)
            myfields.cAmt(x, y) = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field lNLAccounts.
    ''' </summary>
    ''' <value>An Int32 (Long)</value>
    ''' <returns>An Int32 (Long)</returns>
    Public Property lNLAccounts() As Integer Implements IMTANCAT.lNLAccounts
        Get
            Return myfields.lNLAccounts
        End Get
        Set(value As Integer)
            myfields.lNLAccounts = value
        End Set
    End Property

    Public Function RecordLengthIsValid() As Boolean Implements IMTANCAT.RecordLengthIsValid
        ' True only if the file's record length from the handler equals the layout's field length.
        ' For example, 250 against 246 gives False.
        Dim result As Boolean = (mvBTI.Length = myfields.GetFieldsLength)
        Return result
    End Function

    Public Function GetLastError() As Integer Implements IMTANCAT.GetLastError
        ' Holds the result of the handler's latest call, so read it right after the call that
        ' returned False.
        Dim result As Integer = mvBTI.GetLastError
        Return result
    End Function

    Public Function Clone() As IMTANCAT Implements IMTANCAT.Clone
        Dim result As New MTANCAT
        ' Copies only the field contents through mvPB. The clone's handler is newly built and not
        ' opened, so the clone has values but no file or position.
        result.myfields.mvPB.CloneFrom(myfields.mvPB)
        Return result
    End Function

    Public Function CRC() As Integer Implements IMTANCAT.CRC
        Return myfields.CRC
    End Function

    Public ReadOnly Property TableName() As String Implements IMTANCAT.TableName
        Get
            Return mvBTI.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTANCAT.Count
        Get
            Return mvBTI.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTANCAT.Length
        Get
            Return mvBTI.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTANCAT.ReIndex
        Dim result As Boolean = mvBTI.ReIndex()
        Return result
    End Function

    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.[Normal], Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTANCAT.Open
        Return mvBTI.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTANCAT.Close
        Return mvBTI.Close
    End Function

    Public Sub SearchByKey0(ByVal sCat As String) Implements IMTANCAT.SearchByKey0
        ' Key 0 is the category alone. Nothing is returned, and myfields is not reloaded until a
        ' Find call.
        mvBTI.SearchByKey0(sCat)
    End Sub

    Public Sub SearchByCat(ByVal sCat As String) Implements IMTANCAT.SearchByCat
        ' Alias that makes the same handler call as SearchByKey0.
        mvBTI.SearchByKey0(sCat)
    End Sub

    Public Sub PopulateKey0() Implements IMTANCAT.PopulateKey0
        mvBTI.PopulateKey0()
    End Sub

    Public Sub SearchByKey1(ByVal sParent As String, ByVal sCat As String) Implements IMTANCAT.SearchByKey1
        ' Key 1 is parent followed by category, in that order. Reversing the arguments would
        ' search for a different key value.
        mvBTI.SearchByKey1(sParent, sCat)
    End Sub

    Public Sub SearchByParentCat(ByVal sParent As String, ByVal sCat As String) Implements IMTANCAT.SearchByParentCat
        ' Alias for SearchByKey1 with the same argument order.
        mvBTI.SearchByKey1(sParent, sCat)
    End Sub

    Public Sub PopulateKey1() Implements IMTANCAT.PopulateKey1
        mvBTI.PopulateKey1()
    End Sub

    Public Sub SearchByKey2(ByVal iReportOrder As Short, ByVal sCat As String) Implements IMTANCAT.SearchByKey2
        ' Key 2 is the Short report order followed by the category.
        mvBTI.SearchByKey2(iReportOrder, sCat)
    End Sub

    Public Sub SearchByReportOrderCat(ByVal iReportOrder As Short, ByVal sCat As String) Implements IMTANCAT.SearchByReportOrderCat
        ' Alias for SearchByKey2.
        mvBTI.SearchByKey2(iReportOrder, sCat)
    End Sub

    Public Sub PopulateKey2() Implements IMTANCAT.PopulateKey2
        ' No arguments are passed, so the handler works from its own state. myfields is untouched.
        mvBTI.PopulateKey2()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANCAT.FindLessOrEqual
        ' Every Find method runs the handler search with the given lock, then reloads myfields
        ' whether or not it succeeded. The Boolean says whether the properties now hold a matching
        ' record.
        Dim result As Boolean = mvBTI.FindLessOrEqual(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANCAT.FindLessThan
        Dim result As Boolean = mvBTI.FindLessThan(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANCAT.FindLast
        Dim result As Boolean = mvBTI.FindLast(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANCAT.FindPrevious
        Dim result As Boolean = mvBTI.FindPrevious(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANCAT.FindExact
        Dim result As Boolean = mvBTI.FindExact(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANCAT.FindNext
        Dim result As Boolean = mvBTI.FindNext(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANCAT.FindFirst
        Dim result As Boolean = mvBTI.FindFirst(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANCAT.FindNearest
        Dim result As Boolean = mvBTI.FindNearest(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function Update() As Boolean Implements IMTANCAT.Update
        ' Returns the handler's result without reloading myfields, unlike the Find and Insert
        ' paths.
        Return mvBTI.Update()
    End Function

    Public Function Insert() As Boolean Implements IMTANCAT.Insert
        ' Reuses the cross-instance insert with Me as the source.
        Dim result As Boolean = InsertFromSimilarTable(Me)
        Return result
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTANCAT) As Boolean Implements IMTANCAT.InsertFromSimilarTable
        ' The handler's current record becomes a clone of the source's fields, not the source's
        ' own buffer object. The row goes into this instance's file even if Table belongs to a
        ' different one.
        mvBTI.SetCurrent(Table.myfields.Clone)
        Dim result As Boolean = mvBTI.Insert()
        ' Afterwards the properties read whatever buffer the handler now holds.
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function Zap() As Boolean Implements IMTANCAT.Zap
        ' Forwarded straight to the handler with no check. The buffer is not refreshed.
        Return mvBTI.Zap()
    End Function

End Class
