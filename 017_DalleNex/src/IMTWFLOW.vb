Imports System.Runtime.InteropServices

''' <summary>
''' Table contract. IMTWFLOWRecord repeats the ten fields without the file operations.
''' </summary>
Public Interface IMTWFLOW

  ''' <summary>
  ''' lNLAcct, sNLDept and dBatchDate are the three parts of key 0, in the order SearchByKey0 takes
  ''' them.
  ''' </summary>
  Property lNLAcct() As Integer
  Property sNLDept() As String
  Property dBatchDate() As Integer
  Property lBatch() As Integer
  ''' <summary>
  ''' sIO is the first field of both key 1 and key 2, so searches on either key start from it.
  ''' </summary>
  Property sIO() As String
  Property sSource() As String
  Property sCode() As String
  ''' <summary>
  ''' cAmt marshals as Currency: four decimal places, with a range of about ±922 trillion.
  ''' </summary>
  Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property sDesc() As String
  Property sWho() As String

  Function RecordLengthIsValid() As Boolean

  Function GetLastError() As Integer
  
  ' Methods
  Function Clone() As IMTWFLOW

  ' Properties
  Function CRC() As Integer
  ReadOnly Property TableName() As String
  ReadOnly Property Count() As Integer
  ReadOnly Property Length() As Integer

  ' Methods
  Function ReIndex() As Boolean

  ' Open/Close
  Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
  Function Close() As Boolean

  ' Key 0 Functions
  Sub SearchByKey0(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer)
  ''' <summary>
  ''' This takes the same three parameters as SearchByKey0, in the same order, and is named after
  ''' the key's fields.
  ''' </summary>
  Sub SearchByNLAcctNLDeptBatchDate(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer)
  Sub PopulateKey0()


  ' Key 1 Functions
  Sub SearchByKey1(ByVal sIO As String, ByVal lNLAcct As Integer, ByVal sNLDept As String)
  ''' <summary>
  ''' This takes the same parameters as SearchByKey1, in the same order.
  ''' </summary>
  Sub SearchByIONLAcctNLDept(ByVal sIO As String, ByVal lNLAcct As Integer, ByVal sNLDept As String)
  Sub PopulateKey1()


  ' Key 2 Functions
  Sub SearchByKey2(ByVal sIO As String, ByVal sSource As String)
  ''' <summary>
  ''' Key 2 has only two parts, sIO then sSource, and this mirrors SearchByKey2's parameters.
  ''' </summary>
  Sub SearchByIOSource(ByVal sIO As String, ByVal sSource As String)
  Sub PopulateKey2()


  ' Find Methods
  Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
  ''' <summary>
  ''' Each Find method in this group returns a Boolean and takes an optional btrLock that defaults
  ''' to btrLock.None.
  ''' </summary>
  Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
  Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
  Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
  Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
  Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
  Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
  Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

  ' Update/Insert Methods
  Function Update() As Boolean
  Function Insert() As Boolean
  ''' <summary>
  ''' Takes the concrete MTWFLOW class, not IMTWFLOW.
  ''' </summary>
  Function InsertFromSimilarTable(ByVal Table As MTWFLOW) As Boolean

  ' Other Methods
  Function Zap() As Boolean

End Interface

Public Interface IMTWFLOWRecord

  Property lNLAcct() As Integer
  Property sNLDept() As String
  Property dBatchDate() As Integer
  Property lBatch() As Integer
  Property sIO() As String
  Property sSource() As String
  Property sCode() As String
  ''' <summary>
  ''' This repeats the Currency marshalling of IMTWFLOW.cAmt, so changing one without the other
  ''' makes the two contracts marshal the amount differently.
  ''' </summary>
  Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property sDesc() As String
  Property sWho() As String

  ''' <summary>
  ''' This Clone returns IMTWFLOWRecord, while IMTWFLOW.Clone returns IMTWFLOW.
  ''' </summary>
  Function Clone() As IMTWFLOWRecord

End Interface
