' Declares the contract for an MTAVER accessor, whose row carries product and version fields,
' licence flags, Double timestamps, migration targets and a set of counters, with the shared open,
' search, find and write members. The single key 0 is the string sKey, set through SearchByKey0 or
' SearchByKey.
Option Strict Off
Option Explicit On

Public Interface IMTAVER
	
	Property sKey() As String
	
	Property sVer() As String
	
	''' <summary>
	''' Major and minor parts are Shorts, so each is capped at 32767.
	''' </summary>
	Property iMajorVer() As Short
	
	Property iMinorVer() As Short
	
	Property sProd() As String
	
	Property sGUID() As String
	
	Property sHasStockLicence() As String
	
	Property sHasCISLicence() As String
	
	Property sDataConvertedFromFirst() As String
	
	''' <summary>
	''' The dt columns are Doubles, while lSphinxScanDate and iSphinxAttemptDate are Integers, so
	''' date values in this row come in two numeric forms that need separate handling.
	''' </summary>
	Property dtLastBackUpDateTime() As Double
	
	Property dtCompanyCreatedDateTime() As Double
	
	''' <summary>
	''' lMaxUserCount is an Integer, so it can go beyond the Short range of the version members.
	''' </summary>
	Property lMaxUserCount() As Integer
	
	Property iMigratedToMajorVer() As Short
	
	Property iMigratedToMinorVer() As Short
	
	Property dtMigrationDate() As Double
	
	Property sMigratedToProd() As String
	
	Property lSphinxBuildVer() As Integer
	
	Property lSphinxScanDate() As Integer
	
	Property iSphinxCounter() As Short
	
	Property iSphinxScanVer() As Short
	
	Property iSphinxAttemptDate() As Integer
	
	Property iSphinxAttemptNum() As Short
	
	Property iSphinxAttemptScanVer() As Short
	
	Property sUnused() As String
	' Generic database access methods
	Function RecordLengthIsValid() As Boolean
	
	Function GetLastError() As Integer
	
	Function Clone() As IMTAVER
	
	Function CRC() As Integer
	
	ReadOnly Property TableName() As String
	
	ReadOnly Property Count() As Integer
	
	ReadOnly Property Length() As Integer
	
	Function ReIndex() As Boolean
	
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	
	Function Close() As Boolean
	
	' Primary key for file MTAVER
	Sub SearchByKey0(ByVal sKey As String)
	
	''' <summary>
	''' Same signature as SearchByKey0, a single string.
	''' </summary>
	Sub SearchByKey(ByVal sKey As String)
	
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
	''' Requires the concrete MTAVER class.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTAVER) As Boolean
	
	Function Zap() As Boolean
	
End Interface
