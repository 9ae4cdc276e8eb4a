''' <summary>
''' Defines a notes table keyed two ways: index 0 by ledger and code together, and index 1 by code
''' alone. Each index has a numbered search, a field-named search with an identical signature, and a
''' parameterless PopulateKey. The eight Find methods each take an optional lock type defaulting to
''' btrLock.None. Update, Insert and Zap all return Boolean. IMTACSNOTRecord repeats the three
''' fields without any table operations.
''' </summary>
Public Interface IMTACSNOT
	Property sLedger() As String
	Property sCode() As String
	Property sNotes() As String
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTACSNOT
	Function CRC() As Integer

	ReadOnly Property TableName As String
	ReadOnly Property Count As Integer
	ReadOnly Property Length As Integer

	Function ReIndex() As Boolean
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	''' <summary>
	''' Parameter order is ledger then code, the same order in which the properties are declared;
	''' both are Strings, so the compiler cannot catch a swap.
	''' </summary>
	Sub SearchByKey0(ByVal sLedger As String, ByVal sCode As String)
	Sub SearchByLedgerCode(ByVal sLedger As String, ByVal sCode As String)
	Sub PopulateKey0()

	''' <summary>
	''' Takes sCode alone, without the ledger that index 0 also requires.
	''' </summary>
	Sub SearchByKey1(ByVal sCode As String)
	Sub SearchByCode(ByVal sCode As String)
	Sub PopulateKey1()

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
	''' The source must be the concrete MTACSNOT class, not the IMTACSNOT interface.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTACSNOT) As Boolean
	Function Zap() As Boolean
End Interface
''' <summary>
''' Three fields and a Clone returning IMTACSNOTRecord, with no Open, Find or write members.
''' </summary>
Public Interface IMTACSNOTRecord
    Property sLedger() As String
    Property sCode() As String
    Property sNotes() As String
    Function Clone() As IMTACSNOTRecord
End Interface
