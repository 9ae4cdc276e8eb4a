Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the transaction table (MTATRN). The properties read and write the current record in
''' mClass, and database calls go through mFile.
''' </summary>
Public Class MTATRN
    Implements IMTATRN

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTATRN

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTATRNFile

    ' Properties
    Public Property lUniqueID() As Integer Implements IMTATRN.lUniqueID
        Get
            ' Every property here reads or writes a field on the object mClass refers to at that
            ' moment, and nothing is cached in this class. The Find methods and inserts reassign
            ' mClass, so the same property read after one of those calls returns the field from
            ' the new buffer.
            lUniqueID = Me.mClass.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            ' The setter changes only the in-memory record held by mClass. It does not write to
            ' the table itself; writing goes through Update or Insert.
            Me.mClass.lUniqueID = Value
        End Set
    End Property
    Public Property sSource() As String Implements IMTATRN.sSource
        Get
            sSource = Me.mClass.sSource
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSource = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTATRN.sType
        Get
            sType = Me.mClass.sType
        End Get
        Set(ByVal Value As String)
            Me.mClass.sType = Value
        End Set
    End Property
    Public Property sSubType() As String Implements IMTATRN.sSubType
        Get
            sSubType = Me.mClass.sSubType
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSubType = Value
        End Set
    End Property
    Public Property sCode() As String Implements IMTATRN.sCode
        Get
            sCode = Me.mClass.sCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCode = Value
        End Set
    End Property
    ''' <summary>
    ''' lNLAcct, sNLDept, dBatchDate and lBatch, in that order, make up the whole of key 2 as
    ''' SearchByKey2 takes it and the tail of key 1 after sCode.
    ''' </summary>
    Public Property lNLAcct() As Integer Implements IMTATRN.lNLAcct
        Get
            lNLAcct = Me.mClass.lNLAcct
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lNLAcct = Value
        End Set
    End Property
    Public Property sNLDept() As String Implements IMTATRN.sNLDept
        Get
            sNLDept = Me.mClass.sNLDept
        End Get
        Set(ByVal Value As String)
            Me.mClass.sNLDept = Value
        End Set
    End Property
    Public Property dBatchDate() As Integer Implements IMTATRN.dBatchDate
        Get
            dBatchDate = Me.mClass.dBatchDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dBatchDate = Value
        End Set
    End Property
    Public Property lBatch() As Integer Implements IMTATRN.lBatch
        Get
            lBatch = Me.mClass.lBatch
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lBatch = Value
        End Set
    End Property
    ''' <summary>
    ''' iLinum is Short, so it holds -32768 to 32767. Key 3 pairs it with lBatch, and it is the only
    ''' Short that any search method here takes.
    ''' </summary>
    Public Property iLinum() As Short Implements IMTATRN.iLinum
        Get
            iLinum = Me.mClass.iLinum
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iLinum = Value
        End Set
    End Property
    Public Property sFlag1() As String Implements IMTATRN.sFlag1
        Get
            sFlag1 = Me.mClass.sFlag1
        End Get
        Set(ByVal Value As String)
            Me.mClass.sFlag1 = Value
        End Set
    End Property
    Public Property sFlag2() As String Implements IMTATRN.sFlag2
        Get
            sFlag2 = Me.mClass.sFlag2
        End Get
        Set(ByVal Value As String)
            Me.mClass.sFlag2 = Value
        End Set
    End Property
    ''' <summary>
    ''' The MarshalAs attribute affects only COM callers, who receive an OLE CURRENCY, a 64-bit
    ''' integer counting ten-thousandths. For example, 12.3456 crosses as 123456, and digits beyond
    ''' the fourth decimal place have no place in that form.
    ''' </summary>
    Public Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTATRN.cAmt
        Get
            cAmt = Me.mClass.cAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cAmt = Value
        End Set
    End Property
    ''' <summary>
    ''' cRBal is marshaled the same way as cAmt. This class neither derives it from cAmt nor checks
    ''' it against cAmt; it passes the stored value through.
    ''' </summary>
    Public Property cRBal() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTATRN.cRBal
        Get
            cRBal = Me.mClass.cRBal
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cRBal = Value
        End Set
    End Property
    ''' <summary>
    ''' Key 5 uses sTrxRef in the middle position, with lNLAcct before it and sCode after it.
    ''' </summary>
    Public Property sTrxRef() As String Implements IMTATRN.sTrxRef
        Get
            sTrxRef = Me.mClass.sTrxRef
        End Get
        Set(ByVal Value As String)
            Me.mClass.sTrxRef = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTATRN.sDesc
        Get
            sDesc = Me.mClass.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDesc = Value
        End Set
    End Property
    ''' <summary>
    ''' sCompleted leads key 7, followed by sCode, lNLAcct and dBatchDate, matching the parameter
    ''' order of SearchByKey7.
    ''' </summary>
    Public Property sCompleted() As String Implements IMTATRN.sCompleted
        Get
            sCompleted = Me.mClass.sCompleted
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCompleted = Value
        End Set
    End Property
    Public Property sWho() As String Implements IMTATRN.sWho
        Get
            sWho = Me.mClass.sWho
        End Get
        Set(ByVal Value As String)
            Me.mClass.sWho = Value
        End Set
    End Property
    Public Property dInvDate() As Integer Implements IMTATRN.dInvDate
        Get
            dInvDate = Me.mClass.dInvDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dInvDate = Value
        End Set
    End Property
    Public Property lOrdNum() As Integer Implements IMTATRN.lOrdNum
        Get
            lOrdNum = Me.mClass.lOrdNum
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lOrdNum = Value
        End Set
    End Property
    Public Property sGMV() As String Implements IMTATRN.sGMV
        Get
            sGMV = Me.mClass.sGMV
        End Get
        Set(ByVal Value As String)
            Me.mClass.sGMV = Value
        End Set
    End Property
    Public Property dChgDate() As Integer Implements IMTATRN.dChgDate
        Get
            dChgDate = Me.mClass.dChgDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dChgDate = Value
        End Set
    End Property
    Public Property sNoPmtAlloc() As String Implements IMTATRN.sNoPmtAlloc
        Get
            sNoPmtAlloc = Me.mClass.sNoPmtAlloc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sNoPmtAlloc = Value
        End Set
    End Property
    ''' <summary>
    ''' sReconciled is the first of the two fields in key 6, and sBankRef is the second.
    ''' </summary>
    Public Property sReconciled() As String Implements IMTATRN.sReconciled
        Get
            sReconciled = Me.mClass.sReconciled
        End Get
        Set(ByVal Value As String)
            Me.mClass.sReconciled = Value
        End Set
    End Property
    Public Property sBankRef() As String Implements IMTATRN.sBankRef
        Get
            sBankRef = Me.mClass.sBankRef
        End Get
        Set(ByVal Value As String)
            Me.mClass.sBankRef = Value
        End Set
    End Property
    Public Property iSeq() As Short Implements IMTATRN.iSeq
        Get
            iSeq = Me.mClass.iSeq
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iSeq = Value
        End Set
    End Property
    Public Property iMajVer() As Short Implements IMTATRN.iMajVer
        Get
            iMajVer = Me.mClass.iMajVer
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iMajVer = Value
        End Set
    End Property
    Public Property iMinVer() As Short Implements IMTATRN.iMinVer
        Get
            iMinVer = Me.mClass.iMinVer
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iMinVer = Value
        End Set
    End Property
    Public Property sProdVer() As String Implements IMTATRN.sProdVer
        Get
            sProdVer = Me.mClass.sProdVer
        End Get
        Set(ByVal Value As String)
            Me.mClass.sProdVer = Value
        End Set
    End Property
    Public Property sProjectCode() As String Implements IMTATRN.sProjectCode
        Get
            sProjectCode = Me.mClass.sProjectCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sProjectCode = Value
        End Set
    End Property
    Public Property dLstODueIntChg() As Integer Implements IMTATRN.dLstODueIntChg
        Get
            dLstODueIntChg = Me.mClass.dLstODueIntChg
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dLstODueIntChg = Value
        End Set
    End Property
    Public Property dDueDate() As Integer Implements IMTATRN.dDueDate
        Get
            dDueDate = Me.mClass.dDueDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dDueDate = Value
        End Set
    End Property
    ''' <summary>
    ''' cFCAmt uses the same Currency marshaling as cAmt. No conversion through dblFCRate happens
    ''' here, so each amount is stored exactly as set.
    ''' </summary>
    Public Property cFCAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTATRN.cFCAmt
        Get
            cFCAmt = Me.mClass.cFCAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cFCAmt = Value
        End Set
    End Property
    Public Property cFCRBal() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTATRN.cFCRBal
        Get
            cFCRBal = Me.mClass.cFCRBal
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cFCRBal = Value
        End Set
    End Property
    Public Property sFCCode() As String Implements IMTATRN.sFCCode
        Get
            sFCCode = Me.mClass.sFCCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sFCCode = Value
        End Set
    End Property
    ''' <summary>
    ''' dblFCRate is a Double, unlike the Currency amounts, so it is not limited to four decimal
    ''' places.
    ''' </summary>
    Public Property dblFCRate() As Double Implements IMTATRN.dblFCRate
        Get
            dblFCRate = Me.mClass.dblFCRate
        End Get
        Set(ByVal Value As Double)
            Me.mClass.dblFCRate = Value
        End Set
    End Property

    ''' <summary>
    ''' mFile has to be created first because mClass is taken from it, and swapping the two lines
    ''' would dereference Nothing. Until a Find or an insert runs, mClass is whatever buffer a newly
    ''' built MTATRNFile exposes through ClassBuffer().
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTATRNFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    ''' <summary>
    ''' RecordLengthIsValid compares the length mFile reports with the record length mClass expects.
    ''' For example, 300 against 296 gives False, so a caller can tell that the two disagree before
    ''' relying on the fields.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTATRN.RecordLengthIsValid
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    ''' <summary>
    ''' GetLastError forwards mFile's last error code. The Boolean methods in this class report
    ''' failure only as False, so this method is where a numeric code can be obtained.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTATRN.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    ''' <summary>
    ''' New gives the copy its own MTATRNFile, so the copy shares no file object with this instance.
    ''' The result is returned as IMTATRN.
    ''' </summary>
    Public Function Clone() As IMTATRN Implements IMTATRN.Clone
        Dim NewTable As New MTATRN
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    ''' <summary>
    ''' CRC delegates to mClass, so it covers whichever record mClass refers to when it is called,
    ''' and that record changes after any Find or insert.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTATRN.CRC
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTATRN.TableName
        Get
            ' TableName is read from mFile, so it does not depend on the current record.
            TableName = Me.mFile.TableName
        End Get
    End Property
    ''' <summary>
    ''' Count is forwarded to mFile on every read, and this class keeps no copy of it.
    ''' </summary>
    ReadOnly Property Count() As Integer Implements IMTATRN.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ''' <summary>
    ''' Length is the same value that RecordLengthIsValid compares with mClass.RecordLength.
    ''' </summary>
    ReadOnly Property Length() As Integer Implements IMTATRN.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    ''' <summary>
    ''' ReIndex passes mFile's result straight through, and this class adds no work of its own.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTATRN.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    ''' <summary>
    ''' Open hands every argument to mFile unchanged. An omitted FileName arrives as an empty
    ''' string, OpenMode as btrOpen.Normal and TrxID as eTrxIDs.eTrxNone, and mFile decides how to
    ''' treat those defaults.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTATRN.Open
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    ''' <summary>
    ''' Close does not reassign mClass, so the properties keep reading the buffer last assigned.
    ''' </summary>
    Public Function Close() As Boolean Implements IMTATRN.Close
        Close = Me.mFile.Close
    End Function
    ''' <summary>
    ''' Each SearchByKeyN has a named twin, here SearchByUniqueID, that calls the same mFile method
    ''' with the same arguments, so the two are interchangeable. The search methods return nothing
    ''' and leave mClass alone; only the Find methods and inserts refresh it.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTATRN.SearchByKey0
        Me.mFile.SearchByKey0(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTATRN.SearchByUniqueID
        Me.mFile.SearchByKey0(lUniqueID)
    End Sub
    ''' <summary>
    ''' PopulateKey0 takes and passes no arguments, so it works only from state that mFile already
    ''' holds. The same applies to every PopulateKeyN below.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTATRN.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    ''' <summary>
    ''' The arguments are forwarded in their declared order: code, account, department, batch date
    ''' and batch. The name of the twin method spells out that same order.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sCode As String, ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer) Implements IMTATRN.SearchByKey1
        Me.mFile.SearchByKey1(sCode, lNLAcct, sNLDept, dBatchDate, lBatch)
    End Sub
    Public Sub SearchByCodeNLAcctNLDeptBatchDateBatch(ByVal sCode As String, ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer) Implements IMTATRN.SearchByCodeNLAcctNLDeptBatchDateBatch
        Me.mFile.SearchByKey1(sCode, lNLAcct, sNLDept, dBatchDate, lBatch)
    End Sub
    Public Sub PopulateKey1() Implements IMTATRN.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    ''' <summary>
    ''' Key 2 has the same fields as key 1 without the leading sCode.
    ''' </summary>
    Public Sub SearchByKey2(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer) Implements IMTATRN.SearchByKey2
        Me.mFile.SearchByKey2(lNLAcct, sNLDept, dBatchDate, lBatch)
    End Sub
    Public Sub SearchByNLAcctNLDeptBatchDateBatch(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer) Implements IMTATRN.SearchByNLAcctNLDeptBatchDateBatch
        Me.mFile.SearchByKey2(lNLAcct, sNLDept, dBatchDate, lBatch)
    End Sub
    Public Sub PopulateKey2() Implements IMTATRN.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub
    ''' <summary>
    ''' Key 3 takes the batch and then the Short line number.
    ''' </summary>
    Public Sub SearchByKey3(ByVal lBatch As Integer, ByVal iLinum As Short) Implements IMTATRN.SearchByKey3
        Me.mFile.SearchByKey3(lBatch, iLinum)
    End Sub
    Public Sub SearchByBatchLinum(ByVal lBatch As Integer, ByVal iLinum As Short) Implements IMTATRN.SearchByBatchLinum
        Me.mFile.SearchByKey3(lBatch, iLinum)
    End Sub
    Public Sub PopulateKey3() Implements IMTATRN.PopulateKey3
        Me.mFile.PopulateKey3()
    End Sub
    ''' <summary>
    ''' Key 4 uses lBatch alone, the field that also leads key 3.
    ''' </summary>
    Public Sub SearchByKey4(ByVal lBatch As Integer) Implements IMTATRN.SearchByKey4
        Me.mFile.SearchByKey4(lBatch)
    End Sub
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTATRN.SearchByBatch
        Me.mFile.SearchByKey4(lBatch)
    End Sub
    Public Sub PopulateKey4() Implements IMTATRN.PopulateKey4
        Me.mFile.PopulateKey4()
    End Sub
    ''' <summary>
    ''' Key 5 takes its fields in the order account, transaction reference, code. This order differs
    ''' from key 1, where sCode comes first.
    ''' </summary>
    Public Sub SearchByKey5(ByVal lNLAcct As Integer, ByVal sTrxRef As String, ByVal sCode As String) Implements IMTATRN.SearchByKey5
        Me.mFile.SearchByKey5(lNLAcct, sTrxRef, sCode)
    End Sub
    Public Sub SearchByNLAcctTrxRefCode(ByVal lNLAcct As Integer, ByVal sTrxRef As String, ByVal sCode As String) Implements IMTATRN.SearchByNLAcctTrxRefCode
        Me.mFile.SearchByKey5(lNLAcct, sTrxRef, sCode)
    End Sub
    Public Sub PopulateKey5() Implements IMTATRN.PopulateKey5
        Me.mFile.PopulateKey5()
    End Sub
    ''' <summary>
    ''' Key 6 takes the reconciled flag first and the bank reference second.
    ''' </summary>
    Public Sub SearchByKey6(ByVal sReconciled As String, ByVal sBankRef As String) Implements IMTATRN.SearchByKey6
        Me.mFile.SearchByKey6(sReconciled, sBankRef)
    End Sub
    Public Sub SearchByReconciledBankRef(ByVal sReconciled As String, ByVal sBankRef As String) Implements IMTATRN.SearchByReconciledBankRef
        Me.mFile.SearchByKey6(sReconciled, sBankRef)
    End Sub
    Public Sub PopulateKey6() Implements IMTATRN.PopulateKey6
        Me.mFile.PopulateKey6()
    End Sub
    ''' <summary>
    ''' Key 7 takes sCompleted, sCode, lNLAcct and dBatchDate in that order. It is the only key here
    ''' that starts with sCompleted.
    ''' </summary>
    Public Sub SearchByKey7(ByVal sCompleted As String, ByVal sCode As String, ByVal lNLAcct As Integer, ByVal dBatchDate As Integer) Implements IMTATRN.SearchByKey7
        Me.mFile.SearchByKey7(sCompleted, sCode, lNLAcct, dBatchDate)
    End Sub
    Public Sub SearchByCompletedCodeNLAcctBatchDate(ByVal sCompleted As String, ByVal sCode As String, ByVal lNLAcct As Integer, ByVal dBatchDate As Integer) Implements IMTATRN.SearchByCompletedCodeNLAcctBatchDate
        Me.mFile.SearchByKey7(sCompleted, sCode, lNLAcct, dBatchDate)
    End Sub
    Public Sub PopulateKey7() Implements IMTATRN.PopulateKey7
        Me.mFile.PopulateKey7()
    End Sub

    ''' <summary>
    ''' Each Find method forwards its lock type, which defaults to btrLock.None. It then reassigns
    ''' mClass from mFile.ClassBuffer() whether the call succeeded or not. Check the Boolean result
    ''' before reading properties, because mClass is replaced even when the result is False.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRN.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRN.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' FindLast follows the same pattern: the mFile call comes first and the buffer refresh second,
    ''' so the properties show whatever mFile holds afterwards.
    ''' </summary>
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRN.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRN.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' The refresh on the second line is what makes the matched record visible through the
    ''' properties. Without it, mClass would still point at the buffer assigned earlier.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRN.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRN.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRN.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' FindNearest uses the same two-step pattern as the other Find methods, and its result is
    ''' returned unchanged.
    ''' </summary>
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRN.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' Update passes no record, so mFile updates from its own state. Unlike the Find methods and
    ''' inserts, it does not refresh mClass afterwards.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTATRN.Update
        Update = Me.mFile.Update()
    End Function
    ''' <summary>
    ''' Insert routes through InsertFromSimilarTable with this instance as the source, so a single
    ''' insert path serves both methods.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTATRN.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' The parameter is the concrete MTATRN rather than IMTATRN because the method reads the Friend
    ''' field mClass directly. mFile receives Table.mClass.Clone, not Table's own record object. It
    ''' then inserts, and mClass is reassigned from mFile's buffer.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTATRN) As Boolean Implements IMTATRN.InsertFromSimilarTable
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' Zap forwards to mFile and does not reassign mClass, so the properties still read the buffer
    ''' held before the call.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTATRN.Zap
        Zap = Me.mFile.Zap()
    End Function
End Class
