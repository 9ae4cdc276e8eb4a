' Declares the contract for an MTAVEXC accessor, whose row holds an Integer date, a batch number
' and two strings, with the shared open, search, find and write members. Four keys are offered,
' and key 2 repeats key 0's dDate and lBatch with sType added, so the two differ only in that last
' field.
Option Strict Off
Option Explicit On

Public Interface IMTAVEXC
	
	Property dDate() As Integer
	
	Property lBatch() As Integer
	
	Property sType() As String
	
	Property sDesc() As String
	
	Function RecordLengthIsValid() As Boolean
	
	Function GetLastError() As Integer
	
	Function Clone() As IMTAVEXC
	
	Function CRC() As Integer
	
	ReadOnly Property TableName() As String
	
	ReadOnly Property Count() As Integer
	
	ReadOnly Property Length() As Integer
	
	Function ReIndex() As Boolean
	
	''' <summary>
	''' Open has the same defaults as the other accessors: only DataPath is required, with
	''' btrOpen.Normal and eTrxIDs.eTrxNone otherwise.
	''' </summary>
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	
	Function Close() As Boolean
	
	Sub SearchByKey0(ByVal dDate As Integer, ByVal lBatch As Integer)
	
	Sub SearchByDateBatch(ByVal dDate As Integer, ByVal lBatch As Integer)
	
	Sub PopulateKey0()
	
	''' <summary>
	''' Key 1 is lBatch alone, the second field of key 0.
	''' </summary>
	Sub SearchByKey1(ByVal lBatch As Integer)
	
	Sub SearchByBatch(ByVal lBatch As Integer)
	
	Sub PopulateKey1()
	
	Sub SearchByKey2(ByVal dDate As Integer, ByVal lBatch As Integer, ByVal sType As String)
	
	Sub SearchByDateBatchType(ByVal dDate As Integer, ByVal lBatch As Integer, ByVal sType As String)
	
	Sub PopulateKey2()
	
	''' <summary>
	''' Key 3 puts sType before dDate, the reverse of their order in key 2.
	''' </summary>
	Sub SearchByKey3(ByVal sType As String, ByVal dDate As Integer)
	
	Sub SearchByTypeDate(ByVal sType As String, ByVal dDate As Integer)
	
	Sub PopulateKey3()
	
	''' <summary>
	''' Find members take an optional btrLock that defaults to btrLock.None.
	''' </summary>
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
	
	''' <summary>
	''' Requires the concrete MTAVEXC class.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTAVEXC) As Boolean
	
	Function Zap() As Boolean
	
End Interface
