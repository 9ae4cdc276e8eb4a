' Declares the contract for an MTAVATFR accessor, whose row holds an Integer date, a Single
' percentage and two string columns, with the same open, search, find and write members as the
' other table accessors. Key 0 is the single field dFromDate, set through SearchByKey0 or
' SearchByFromDate.
Option Strict Off
Option Explicit On

Public Interface IMTAVATFR
	
	Property dFromDate() As Integer
	
	''' <summary>
	''' Single keeps about seven significant digits, so a percentage such as 16.5 is held exactly
	''' but 16.55 only approximately.
	''' </summary>
	Property sngFlatRatePerc() As Single
	
	Property sUsedForSubmission() As String
	
	Property sUnused() As String
	' Generic database access methods
	Function RecordLengthIsValid() As Boolean
	
	Function GetLastError() As Integer
	
	Function Clone() As IMTAVATFR
	
	Function CRC() As Integer
	
	ReadOnly Property TableName() As String
	
	ReadOnly Property Count() As Integer
	
	ReadOnly Property Length() As Integer
	
	Function ReIndex() As Boolean
	
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	
	Function Close() As Boolean
	
	' Primary key for file MTAVATFR
	Sub SearchByKey0(ByVal dFromDate As Integer)
	
	Sub SearchByFromDate(ByVal dFromDate As Integer)
	
	''' <summary>
	''' Takes no arguments, so it can only draw on the column values the object already holds.
	''' </summary>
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
	''' Requires the concrete MTAVATFR class, not IMTAVATFR.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTAVATFR) As Boolean
	
	Function Zap() As Boolean
	
End Interface
