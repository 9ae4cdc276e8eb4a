' Contract for a handle onto a table of rows with an Integer unique ID. It exposes the row as
' typed properties alongside the calls to open and close the table, choose among eight keys, step
' through rows, and write, clear or reindex. Each numbered SearchByKey call has a named twin with
' the same parameters, and each has a parameterless PopulateKey partner. Results come back as
' Boolean or Integer values, with GetLastError giving the numeric code.
Imports System.Runtime.InteropServices

Public Interface IMTATRN
    ReadOnly Property TableName() As String
    Property lUniqueID() As Integer
    Property sSource() As String
    Property sType() As String
    Property sSubType() As String
    Property sCode() As String
    Property lNLAcct() As Integer
    Property sNLDept() As String
    ''' <summary>
    ''' Batch, invoice, change, last-charge and due dates are all declared as Integer, so any
    ''' calendar conversion falls to the caller.
    ''' </summary>
    Property dBatchDate() As Integer
    Property lBatch() As Integer
    Property iLinum() As Short
    Property sFlag1() As String
    Property sFlag2() As String
    ''' <summary>
    ''' Currency marshaling stores the Decimal as an 8-byte integer scaled by 10,000. For example,
    ''' 1.5 travels as 15000, and the range ends near plus or minus 922 trillion.
    ''' </summary>
    Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cRBal() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sTrxRef() As String
    Property sDesc() As String
    Property sCompleted() As String
    Property sWho() As String
    Property dInvDate() As Integer
    Property lOrdNum() As Integer
    Property sGMV() As String
    Property dChgDate() As Integer
    Property sNoPmtAlloc() As String
    Property sReconciled() As String
    Property sBankRef() As String
    Property iSeq() As Short
    Property iMajVer() As Short
    Property iMinVer() As Short
    Property sProdVer() As String
    Property sProjectCode() As String
    Property dLstODueIntChg() As Integer
    Property dDueDate() As Integer
    Property cFCAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFCRBal() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sFCCode() As String
    ''' <summary>
    ''' This rate is a Double, whereas the rate fields in IMTATRAD are Single. Copying a value from
    ''' here into those fields can lose precision.
    ''' </summary>
    Property dblFCRate() As Double
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTATRN
    ''' <summary>
    ''' Only DataPath is required. The defaults are an empty FileName, btrOpen.Normal and eTrxNone.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As TASDBFile.btrOpen = TASDBFile.btrOpen.Normal, Optional ByVal TrxID As TASDBFile.eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    ReadOnly Property Count() As Integer
    Function Close() As Boolean
    Sub SearchByKey0(ByVal lUniqueID As Integer)
    Sub SearchByUniqueID(ByVal lUniqueID As Integer)
    Sub PopulateKey0()
    ''' <summary>
    ''' Key 1 has five parts. Key 2 uses the same parts without sCode, so a search by key 2 ignores
    ''' the code while keeping the same account, department, date and batch order.
    ''' </summary>
    Sub SearchByKey1(ByVal sCode As String, ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer)
    Sub SearchByCodeNLAcctNLDeptBatchDateBatch(ByVal sCode As String, ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer)
    Sub PopulateKey1()
    Sub SearchByKey2(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer)
    Sub SearchByNLAcctNLDeptBatchDateBatch(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer)
    Sub PopulateKey2()
    ''' <summary>
    ''' Key 3 begins with lBatch, and key 4 is lBatch alone. Key 4 therefore groups rows by batch
    ''' only, while key 3 also orders them by iLinum within each batch.
    ''' </summary>
    Sub SearchByKey3(ByVal lBatch As Integer, ByVal iLinum As Short)
    Sub SearchByBatchLinum(ByVal lBatch As Integer, ByVal iLinum As Short)
    Sub PopulateKey3()
    Sub SearchByKey4(ByVal lBatch As Integer)
    Sub SearchByBatch(ByVal lBatch As Integer)
    Sub PopulateKey4()
    Sub SearchByKey5(ByVal lNLAcct As Integer, ByVal sTrxRef As String, ByVal sCode As String)
    Sub SearchByNLAcctTrxRefCode(ByVal lNLAcct As Integer, ByVal sTrxRef As String, ByVal sCode As String)
    Sub PopulateKey5()
    ''' <summary>
    ''' Both parts of key 6 are strings, unlike every other key here, each of which contains at
    ''' least one numeric part.
    ''' </summary>
    Sub SearchByKey6(ByVal sReconciled As String, ByVal sBankRef As String)
    Sub SearchByReconciledBankRef(ByVal sReconciled As String, ByVal sBankRef As String)
    Sub PopulateKey6()
    Sub SearchByKey7(ByVal sCompleted As String, ByVal sCode As String, ByVal lNLAcct As Integer, ByVal dBatchDate As Integer)
    Sub SearchByCompletedCodeNLAcctBatchDate(ByVal sCompleted As String, ByVal sCode As String, ByVal lNLAcct As Integer, ByVal dBatchDate As Integer)
    Sub PopulateKey7()
    ReadOnly Property Length() As Integer
    ''' <summary>
    ''' LockType defaults to btrLock.None on every Find function, so reads take no lock unless one
    ''' is passed.
    ''' </summary>
    Function FindExact(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function Update() As Boolean

	Function Insert() As Boolean
	''' <summary>
	''' Takes the concrete MTATRN class, not IMTATRN, so only that class can be the source.
	''' </summary>
	Function InsertFromSimilarTable(Table As MTATRN) As Boolean
	Function Zap() As Boolean
    Function CRC() As Integer
	Function ReIndex() As Boolean

End Interface
