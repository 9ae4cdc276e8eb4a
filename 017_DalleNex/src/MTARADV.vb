' Wraps one keyed table behind the IMTARADV interface, using the InteropServices import for the
' MarshalAs attributes on the money properties. A CMTARADV_DAO manager does all file work (open,
' key search, find, insert, update, zap), and oRecord holds the current record whose fields every
' property reads and writes. Search calls only hand key values to the manager. Find calls return
' the manager's Boolean and then re-read oRecord, so the properties show whatever a Find left in
' the manager. Insert hands the manager a cloned record and re-reads oRecord afterwards, while
' Update and Zap act through the manager without touching oRecord.
Imports System.Runtime.InteropServices

''' <summary>
''' Summary of MTARADV.
''' </summary>
Public Class MTARADV
    Implements IMTARADV

    ''' <summary>
    ''' Created once in the constructor and never replaced; every table operation, count, length and
    ''' error code here comes from this one object.
    ''' </summary>
    Private Manager As CMTARADV_DAO
    ''' <summary>
    ''' Friend so that Clone and InsertFromSimilarTable can reach another instance's record. It is
    ''' reassigned from Manager.GetRecord after each Find and Insert, so a reference taken earlier
    ''' may no longer be the object the properties use.
    ''' </summary>
    Friend oRecord As CMTARADV_PROPERTIES

    ''' <summary>
    ''' A failure creating the manager or casting its record is rethrown, so the caller gets the
    ''' exception and no instance.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Try
            Manager = New CMTARADV_DAO
            ' CType throws InvalidCastException if GetRecord hands back any other type; the Find
            ' and Insert methods repeat this same cast.
            oRecord = CType(Manager.GetRecord(), CMTARADV_PROPERTIES)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#Region "MTARADV Properties"
    ''' <summary>
    ''' Each property below forwards to the same-named field of oRecord with no checks of its own,
    ''' so values reach the record exactly as given.
    ''' </summary>
    Public Property sCode() As String Implements IMTARADV.sCode
        Get
            Return oRecord.sCode
        End Get
        Set(ByVal Value As String)
            oRecord.sCode = Value
        End Set
    End Property

    Public Property sType() As String Implements IMTARADV.sType
        Get
            Return oRecord.sType
        End Get
        Set(ByVal Value As String)
            oRecord.sType = Value
        End Set
    End Property

    ''' <summary>
    ''' Short, so a value outside -32768 to 32767 fails at conversion before it gets here; with
    ''' sCode it forms the pair that SearchByKey0 takes.
    ''' </summary>
    Public Property iLine() As Short Implements IMTARADV.iLine
        Get
            Return oRecord.iLine
        End Get
        Set(ByVal Value As Short)
            oRecord.iLine = Value
        End Set
    End Property

    ''' <summary>
    ''' Dates in this record are Integer, not Date; this property, dInvDate, dDiscDueDate and
    ''' dChgDate pass the raw number through unchanged.
    ''' </summary>
    Public Property dRemDate() As Integer Implements IMTARADV.dRemDate
        Get
            Return oRecord.dRemDate
        End Get
        Set(ByVal Value As Integer)
            oRecord.dRemDate = Value
        End Set
    End Property

    ''' <summary>
    ''' The value that SearchByKey1 and SearchByBatch take as their key.
    ''' </summary>
    Public Property lBatch() As Integer Implements IMTARADV.lBatch
        Get
            Return oRecord.lBatch
        End Get
        Set(ByVal Value As Integer)
            oRecord.lBatch = Value
        End Set
    End Property

    Public Property dInvDate() As Integer Implements IMTARADV.dInvDate
        Get
            Return oRecord.dInvDate
        End Get
        Set(ByVal Value As Integer)
            oRecord.dInvDate = Value
        End Set
    End Property

    Public Property dDiscDueDate() As Integer Implements IMTARADV.dDiscDueDate
        Get
            Return oRecord.dDiscDueDate
        End Get
        Set(ByVal Value As Integer)
            oRecord.dDiscDueDate = Value
        End Set
    End Property

    ''' <summary>
    ''' The MarshalAs attributes on the result and on the setter argument send this Decimal to COM
    ''' callers as CURRENCY, a 64-bit integer scaled by 10,000. So 12.5 crosses as 125000 and only
    ''' four decimal places survive; the same holds for every c-prefixed amount below.
    ''' </summary>
    Public Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTARADV.cDiscAmt
        Get
            Return oRecord.cDiscAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            oRecord.cDiscAmt = Value
        End Set
    End Property

    Public Property cAllocDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTARADV.cAllocDiscAmt
        Get
            Return oRecord.cAllocDiscAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            oRecord.cAllocDiscAmt = Value
        End Set
    End Property

    Public Property cAllocCashAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTARADV.cAllocCashAmt
        Get
            Return oRecord.cAllocCashAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            oRecord.cAllocCashAmt = Value
        End Set
    End Property

    Public Property cRemBal() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTARADV.cRemBal
        Get
            Return oRecord.cRemBal
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            oRecord.cRemBal = Value
        End Set
    End Property

    Public Property cInvAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTARADV.cInvAmt
        Get
            Return oRecord.cInvAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            oRecord.cInvAmt = Value
        End Set
    End Property

    Public Property cVATContent() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTARADV.cVATContent
        Get
            Return oRecord.cVATContent
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            oRecord.cVATContent = Value
        End Set
    End Property

    ''' <summary>
    ''' A Single rather than a CURRENCY amount, so it has no MarshalAs attribute and keeps only
    ''' about seven significant digits.
    ''' </summary>
    Public Property sngVATAppPerc() As Single Implements IMTARADV.sngVATAppPerc
        Get
            Return oRecord.sngVATAppPerc
        End Get
        Set(ByVal Value As Single)
            oRecord.sngVATAppPerc = Value
        End Set
    End Property

    Public Property sDesc() As String Implements IMTARADV.sDesc
        Get
            Return oRecord.sDesc
        End Get
        Set(ByVal Value As String)
            oRecord.sDesc = Value
        End Set
    End Property

    Public Property sChgWho() As String Implements IMTARADV.sChgWho
        Get
            Return oRecord.sChgWho
        End Get
        Set(ByVal Value As String)
            oRecord.sChgWho = Value
        End Set
    End Property

    Public Property dChgDate() As Integer Implements IMTARADV.dChgDate
        Get
            Return oRecord.dChgDate
        End Get
        Set(ByVal Value As Integer)
            oRecord.dChgDate = Value
        End Set
    End Property

    Public Property cChqAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTARADV.cChqAmt
        Get
            Return oRecord.cChqAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            oRecord.cChqAmt = Value
        End Set
    End Property

    Public Property sPrinted() As String Implements IMTARADV.sPrinted
        Get
            Return oRecord.sPrinted
        End Get
        Set(ByVal Value As String)
            oRecord.sPrinted = Value
        End Set
    End Property

    Public Property sBACS() As String Implements IMTARADV.sBACS
        Get
            Return oRecord.sBACS
        End Get
        Set(ByVal Value As String)
            oRecord.sBACS = Value
        End Set
    End Property

    Public Property sDiscType() As String Implements IMTARADV.sDiscType
        Get
            Return oRecord.sDiscType
        End Get
        Set(ByVal Value As String)
            oRecord.sDiscType = Value
        End Set
    End Property

    Public Property sTrxRef() As String Implements IMTARADV.sTrxRef
        Get
            Return oRecord.sTrxRef
        End Get
        Set(ByVal Value As String)
            oRecord.sTrxRef = Value
        End Set
    End Property
#End Region

#Region "MTARADV Methods"

    ''' <summary>
    ''' True only when the manager's Length equals the layout's RecordLength; for example, 120
    ''' against 118 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTARADV.RecordLengthIsValid
        If (Manager.Length = oRecord.RecordLength) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Returns the last error code from the file operation
    ''' </summary>
    ''' <returns>integer</returns>
    Public Function GetLastError() As Integer Implements IMTARADV.GetLastError
        ' The Boolean-returning methods give no detail of their own, so this manager code is the
        ' only way to learn why one returned False.
        Return Manager.GetLastError()
    End Function

    ''' <summary>
    ''' The copy gets a fresh manager from its own constructor, and Open is not called on it here;
    ''' only the record data goes across.
    ''' </summary>
    Public Function Clone() As IMTARADV Implements IMTARADV.Clone
        Dim newTable As New MTARADV
        ' Goes through oData.SetBytes on the new record rather than assigning oRecord, so the copy
        ' keeps the record object its own manager handed out.
        newTable.oRecord.oData.SetBytes(Me.oRecord.oData)

        Return newTable
    End Function

    ''' <summary>
    ''' Delegated to oRecord, so the value follows the record as it stands after the last Find,
    ''' Insert or property change.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTARADV.CRC
        Return oRecord.CalculateCRC()
    End Function

#End Region

#Region " Table Management operations"
    ''' <summary>
    ''' TableName, Count and Length are read from the manager on every call; nothing is cached here.
    ''' </summary>
    Public ReadOnly Property TableName() As String Implements IMTARADV.TableName
        Get
            TableName = Manager.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTARADV.Count
        Get
            Count = Manager.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTARADV.Length
        Get
            Length = Manager.Length
        End Get
    End Property

    ''' <summary>
    ''' Returns the manager's result unchanged; oRecord is not re-read.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTARADV.ReIndex
        ReIndex = Manager.ReIndex()
    End Function

    ''' <summary>
    ''' All four arguments go to the manager unchanged. OpenMode defaults to btrOpen.Normal and
    ''' TrxID to eTrxIDs.eTrxNone.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, _
                        Optional ByVal FileName As String = "", _
                        Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                        Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTARADV.Open

        Open = Manager.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    ''' <summary>
    ''' oRecord is not cleared, so after Close the properties still return the last record's values.
    ''' </summary>
    Public Function Close() As Boolean Implements IMTARADV.Close
        Close = Manager.Close()
    End Function

#End Region

#Region " Seek methods"

    ''' <summary>
    ''' Only forwards the key parts; oRecord is not re-read, so the properties change only after a
    ''' later Find.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sCode As String, ByVal iLine As Short) Implements IMTARADV.SearchByKey0
        Manager.SearchByKey0(sCode, iLine)
    End Sub
    ''' <summary>
    ''' Same call as SearchByKey0: both names reach Manager.SearchByKey0 with the same arguments.
    ''' </summary>
    Public Sub SearchByCodeLine(ByVal sCode As String, ByVal iLine As Short) Implements IMTARADV.SearchByCodeLine
        Manager.SearchByKey0(sCode, iLine)
    End Sub
    ''' <summary>
    ''' Forwards with no arguments and leaves oRecord as it is.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTARADV.PopulateKey0
        Manager.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal lBatch As Integer) Implements IMTARADV.SearchByKey1
        Manager.SearchByKey1(lBatch)
    End Sub
    ''' <summary>
    ''' Alias of SearchByKey1; both reach Manager.SearchByKey1.
    ''' </summary>
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTARADV.SearchByBatch
        Manager.SearchByKey1(lBatch)
    End Sub
    Public Sub PopulateKey1() Implements IMTARADV.PopulateKey1
        Manager.PopulateKey1()
    End Sub
#End Region

#Region " Find methods"

    ''' <summary>
    ''' LockType defaults to btrLock.None and goes to the manager unchanged. oRecord is refreshed
    ''' even when the result is False, so check the Boolean before trusting the properties.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARADV.FindLessOrEqual

        FindLessOrEqual = Manager.FindLessOrEqual(LockType)

        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARADV_PROPERTIES)

    End Function

    ''' <summary>
    ''' Same pattern as FindLessOrEqual: the manager's result is stored first, then oRecord is
    ''' re-read regardless of it.
    ''' </summary>
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARADV.FindLessThan

        FindLessThan = Manager.FindLessThan(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARADV_PROPERTIES)

    End Function

    ''' <summary>
    ''' The result comes from the manager, and oRecord is re-read after it whether or not a record
    ''' was found.
    ''' </summary>
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARADV.FindLast

        FindLast = Manager.FindLast(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARADV_PROPERTIES)

    End Function

    ''' <summary>
    ''' Same manager-then-refresh order as the other Find methods.
    ''' </summary>
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARADV.FindPrevious
        FindPrevious = Manager.FindPrevious(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARADV_PROPERTIES)

    End Function

    ''' <summary>
    ''' oRecord is replaced even on a miss, so a failed exact match still changes what the
    ''' properties return.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARADV.FindExact
        FindExact = Manager.FindExact(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARADV_PROPERTIES)

    End Function

    ''' <summary>
    ''' Returns the manager's Boolean after re-reading oRecord.
    ''' </summary>
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARADV.FindNext
        FindNext = Manager.FindNext(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARADV_PROPERTIES)

    End Function

    ''' <summary>
    ''' Same manager-then-refresh order as the other Find methods.
    ''' </summary>
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARADV.FindFirst
        FindFirst = Manager.FindFirst(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARADV_PROPERTIES)

    End Function

    ''' <summary>
    ''' Same manager-then-refresh order as the other Find methods.
    ''' </summary>
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARADV.FindNearest
        FindNearest = Manager.FindNearest(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARADV_PROPERTIES)

    End Function
#End Region

#Region " Insert/update methods"

    ''' <summary>
    ''' Unlike Find and Insert, oRecord is not re-read afterwards, so the properties keep the values
    ''' that were set before the call.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTARADV.Update
        Update = Manager.Update()
    End Function

    ''' <summary>
    ''' Inserts this instance's own record by passing itself as the source table.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTARADV.Insert
        Insert = Me.InsertFromSimilarTable(Me)
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTARADV) As Boolean Implements IMTARADV.InsertFromSimilarTable
        ' Table's record is cloned before being handed to this instance's manager, and Table's own
        ' fields are not assigned here.
        Call Manager.SetRecord(Table.oRecord.Clone())
        ' Read without parentheses, this is a call to Manager.Insert whose Boolean becomes the
        ' result; oRecord is re-read only after it.
        InsertFromSimilarTable = Manager.Insert
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARADV_PROPERTIES)

    End Function
#End Region

#Region " Delete methods"

    ''' <summary>
    ''' Returns the manager's result; oRecord is left untouched, so the properties still return the
    ''' last loaded values.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTARADV.Zap
        Zap = Manager.Zap()
    End Function

#End Region

End Class
