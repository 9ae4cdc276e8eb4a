' Declares the contract for an MTAVATR accessor: eight column properties, among them a Single
' rate, an Integer account number and several strings, plus the shared open, key, find and write
' members. Clone returns the interface type IMTAVATR rather than the class.
Option Strict Off
Option Explicit On

Public Interface IMTAVATR
	
	''' <summary>
	''' Key 0 is iNum, a Short, so key values run from -32768 to 32767, and both SearchByKey0 and
	''' SearchByNum take it in that type.
	''' </summary>
	Property iNum() As Short
	
	Property sBASDACode() As String
	
	Property sngRate() As Single
	
	Property lNLAcct() As Integer
	
	Property sNLDept() As String
	
	Property sDesc() As String
	
	Property sIrlResale() As String
	
	Property sInUse() As String
	' Generic database access methods
	Function RecordLengthIsValid() As Boolean
	
	Function GetLastError() As Integer
	
	Function Clone() As IMTAVATR
	
	Function CRC() As Integer
	
	ReadOnly Property TableName() As String
	
	ReadOnly Property Count() As Integer
	
	ReadOnly Property Length() As Integer
	
	Function ReIndex() As Boolean
	
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	
	Function Close() As Boolean
	
	' Primary key for file MTAVATR
	Sub SearchByKey0(ByVal iNum As Short)
	
	Sub SearchByNum(ByVal iNum As Short)
	
	Sub PopulateKey0()
	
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
	''' Requires the concrete MTAVATR class, so an IMTAVATR reference must be cast first.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTAVATR) As Boolean
	
	Function Zap() As Boolean
	
End Interface
