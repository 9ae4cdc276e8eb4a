' Declares table access for the same eight fields as the record interface below. A caller opens
' and closes a table, sets up a search on one of five keys, then moves through rows with Find
' calls that each return a Boolean and take an optional lock. The Find methods take no key values,
' so the key they use is state held by the implementing object and set through the SearchBy and
' PopulateKey members.
Imports System.Runtime.InteropServices
Public Interface IMTACFLOW
	Property lUniqueID() As Integer
	Property sCode() As String
	Property lTrxType() As Integer
	Property dDueDate() As Integer
	Property sDescription() As String
	Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property lOrdNum() As Integer
	Property sTrxRef() As String
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTACFLOW
	Function CRC() As Integer
	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer
	Function ReIndex() As Boolean
	''' <summary>
	''' OpenMode defaults to btrOpen.Normal and TrxID to eTrxIDs.eTrxNone, so a caller passing only
	''' DataPath gets those settings.
	''' </summary>
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	''' <summary>
	''' Each key has two search Subs with identical parameters, one numbered and one named after its
	''' fields, plus a parameterless PopulateKey.
	''' </summary>
	Sub SearchByKey0(ByVal lUniqueID As Integer)
	Sub SearchByUniqueID(ByVal lUniqueID As Integer)

	Sub PopulateKey0()

	Sub SearchByKey1(ByVal lTrxType As Integer, ByVal dDueDate As Integer)
	Sub SearchByTrxTypeDueDate(ByVal lTrxType As Integer, ByVal dDueDate As Integer)

	Sub PopulateKey1()

	Sub SearchByKey2(ByVal lOrdNum As Integer)
	Sub SearchByOrdNum(ByVal lOrdNum As Integer)

	Sub PopulateKey2()

	Sub SearchByKey3(ByVal dDueDate As Integer)
	Sub SearchByDueDate(ByVal dDueDate As Integer)

	Sub PopulateKey3()

	Sub SearchByKey4(ByVal sCode As String, ByVal dDueDate As Integer)
	Sub SearchByCodeDueDate(ByVal sCode As String, ByVal dDueDate As Integer)

	Sub PopulateKey4()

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
	''' Takes the concrete MTACFLOW class rather than this interface, so only that class can be
	''' passed in.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTACFLOW) As Boolean
	Function Zap() As Boolean
End Interface
