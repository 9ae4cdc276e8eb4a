' Declares a table contract with eleven scalar record properties and five indexed amount
' properties, plus the usual open, key search, navigation and write members. Six keys are
' declared. Key0 combines sCat, lNLAcct and sNLDept, and Key1 takes lNLAcct. Key2 and Key4 take
' lNLAcct and sNLDept in opposite parameter orders. Key3 takes sDesc and Key5 takes lUniqueID.
' Each has a numbered search, a named twin with the same parameters and a parameterless
' PopulateKeyN.
Imports System.Runtime.InteropServices

Public Interface IMTACOA
    Property lUniqueID() As Integer
    Property sCat() As String
    Property lNLAcct() As Integer
    Property sNLDept() As String
    Property sDesc() As String
    Property sType() As String
    Property sDC() As String
    Property sClosed() As String
    Property sCSIStatus() As String
    Property lAnalType() As Integer
    ''' <summary>
    ''' dtLastUpdate is a Double, unlike the Integer-typed d fields of the other tables.
    ''' </summary>
    Property dtLastUpdate() As Double
    ''' <summary>
    ''' cAmt is a parameterized property read and written as cAmt(year, period). Its indexes are
    ''' plain Integers, while cCrAmt, cDrAmt, cMinAmt and cMaxAmt take elvaLixYear and elvaLixPeriod
    ''' values instead.
    ''' </summary>
    Property cAmt(ByVal Year As Integer, ByVal Period As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Currency marshaling on each indexed amount gives COM callers four decimal places; 250.125
    ''' crosses as 2501250.
    ''' </summary>
    Property cCrAmt(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cDrAmt(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cMinAmt(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cMaxAmt(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTACOA
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0(ByVal sCat As String, ByVal lNLAcct As Integer, ByVal sNLDept As String)
    Sub SearchByCatNLAcctNLDept(ByVal sCat As String, ByVal lNLAcct As Integer, ByVal sNLDept As String)
    Sub PopulateKey0()
    Sub SearchByKey1(ByVal lNLAcct As Integer)
    Sub SearchByNLAcct(ByVal lNLAcct As Integer)
    Sub PopulateKey1()
    Sub SearchByKey2(ByVal lNLAcct As Integer, ByVal sNLDept As String)
    Sub SearchByNLAcctNLDept(ByVal lNLAcct As Integer, ByVal sNLDept As String)
    Sub PopulateKey2()
    Sub SearchByKey3(ByVal sDesc As String)
    Sub SearchByDesc(ByVal sDesc As String)
    Sub PopulateKey3()
    ''' <summary>
    ''' Key4 lists sNLDept before lNLAcct, the reverse of Key2. Passing arguments by position in
    ''' Key2's order puts the account number in the department slot.
    ''' </summary>
    Sub SearchByKey4(ByVal sNLDept As String, ByVal lNLAcct As Integer)
    Sub SearchByNLDeptNLAcct(ByVal sNLDept As String, ByVal lNLAcct As Integer)
    Sub PopulateKey4()
    Sub SearchByKey5(ByVal lUniqueID As Integer)
    Sub SearchByUniqueID(ByVal lUniqueID As Integer)
    Sub PopulateKey5()
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function Update() As Boolean
    Function Insert() As Boolean
    Function InsertFromSimilarTable(ByVal Table As DalleNex.MTACOA) As Boolean
    Function Zap() As Boolean
End Interface
