''' <summary>
''' Defines a table of seventeen fields keyed by a single three-part index. Table-level members
''' cover open, search, cursor movement and writes, and a separate record interface exposes only the
''' fields and Clone. The index key begins with sType even though sType is declared late among the
''' properties, so key order and field order differ.
''' </summary>
Public Interface IMTADEL
	Property sSLCode() As String
	Property sDCode() As String
	Property sName() As String
	Property sPostcode() As String
	Property sCountry() As String
	Property sContact() As String
	Property sEmail() As String
	''' <summary>
	''' stel keeps its lower-case spelling; VB resolves names case-insensitively, so Stel or STEL
	''' bind to the same member.
	''' </summary>
	Property stel() As String
	Property sFax() As String
	Property sECCode() As String
	''' <summary>
	''' dFirstUsed, dLastUsed and lTimesUsed are all Integers, and no member here keeps them
	''' consistent with one another.
	''' </summary>
	Property dFirstUsed() As Integer
	Property dLastUsed() As Integer
	Property lTimesUsed() As Integer
	Property sType() As String
	Property sISDelTerms() As String
	Property iISDelMode() As Short
	Property lUniqueID() As Integer
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTADEL
	Function CRC() As Integer

	ReadOnly Property TableName As String
	ReadOnly Property Count As Integer
	ReadOnly Property Length As Integer

	Function ReIndex() As Boolean
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	''' <summary>
	''' Argument order is sType, sSLCode, sDCode. All three are Strings, so passing them in
	''' property-declaration order compiles but fills each key part with the wrong value.
	''' </summary>
	Sub SearchByKey0(ByVal sType As String, ByVal sSLCode As String, ByVal sDCode As String)
	Sub SearchByTypeSLCodeDCode(ByVal sType As String, ByVal sSLCode As String, ByVal sDCode As String)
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
	Function InsertFromSimilarTable(ByVal Table As MTADEL) As Boolean
	Function Zap() As Boolean
End Interface
''' <summary>
''' Same seventeen fields without table members; Clone returns IMTADELRecord.
''' </summary>
Public Interface IMTADELRecord
    Property sSLCode() As String
    Property sDCode() As String
    Property sName() As String
    Property sPostcode() As String
    Property sCountry() As String
    Property sContact() As String
    Property sEmail() As String
    Property stel() As String
    Property sFax() As String
    Property sECCode() As String
    Property dFirstUsed() As Integer
    Property dLastUsed() As Integer
    Property lTimesUsed() As Integer
    Property sType() As String
    Property sISDelTerms() As String
    Property iISDelMode() As Short
    Property lUniqueID() As Integer
    Function Clone() As IMTADELRecord
End Interface
