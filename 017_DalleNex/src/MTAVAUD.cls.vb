' Declares the contract for an MTAVAUD accessor, whose row holds an Integer id, a Double timestamp
' and four strings, with four keys over them. Keys 1 and 2 both begin with sType and end with lId,
' and differ only in whether sUserCode or sProgram sits between.
Option Strict Off
Option Explicit On

Public Interface IMTAVAUD
	
	Property lId() As Integer
	
	Property dtDateTime() As Double
	
	Property sUserCode() As String
	
	Property sProgram() As String
	
	Property sEvent() As String
	
	Property sType() As String
	' Generic database access methods
	Function RecordLengthIsValid() As Boolean
	
	Function GetLastError() As Integer
	
	Function Clone() As IMTAVAUD
	
	Function CRC() As Integer
	
	ReadOnly Property TableName() As String
	
	ReadOnly Property Count() As Integer
	
	ReadOnly Property Length() As Integer
	
	Function ReIndex() As Boolean
	
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	
	Function Close() As Boolean
	
	' Primary key for file MTAVAUD
	Sub SearchByKey0(ByVal lId As Integer)
	
	Sub SearchById(ByVal lId As Integer)
	
	Sub PopulateKey0()
	
	''' <summary>
	''' Parameters follow the key's field order: sType, then sUserCode, then lId.
	''' </summary>
	Sub SearchByKey1(ByVal sType As String, ByVal sUserCode As String, ByVal lId As Integer)
	
	Sub SearchByTypeUserCodeId(ByVal sType As String, ByVal sUserCode As String, ByVal lId As Integer)
	
	Sub PopulateKey1()
	
	Sub SearchByKey2(ByVal sType As String, ByVal sProgram As String, ByVal lId As Integer)
	
	Sub SearchByTypeProgramId(ByVal sType As String, ByVal sProgram As String, ByVal lId As Integer)
	
	Sub PopulateKey2()
	
	''' <summary>
	''' Key 3 holds a Double, and Doubles that print alike can still differ in their last bits, so a
	''' search value taken from a stored record matches more reliably than a retyped one.
	''' </summary>
	Sub SearchByKey3(ByVal dtDateTime As Double)
	
	''' <summary>
	''' Same signature as SearchByKey3.
	''' </summary>
	Sub SearchBytDateTime(ByVal dtDateTime As Double)
	
	Sub PopulateKey3()
	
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
	''' Requires the concrete MTAVAUD class.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTAVAUD) As Boolean
	
	Function Zap() As Boolean
	
End Interface
