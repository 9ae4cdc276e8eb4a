''' <summary>
''' Defines a small table of two String codes and a Single percentage, with one index on both codes.
''' The table interface has the usual Open, Find and write members returning Boolean. A record
''' interface carries just the three fields and a Clone.
''' </summary>
Public Interface IMTADDF
	Property sSLCode() As String
	Property sPCode() As String
	''' <summary>
	''' The percentage is a Single, so a value such as 0.1 is stored as a binary approximation
	''' rather than exactly.
	''' </summary>
	Property sngDiscPer() As Single
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTADDF
	Function CRC() As Integer

	ReadOnly Property TableName As String
	ReadOnly Property Count As Integer
	ReadOnly Property Length As Integer

	Function ReIndex() As Boolean
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	''' <summary>
	''' Only index 0 exists, so every keyed search needs sSLCode and sPCode in that order.
	''' SearchBySLCodePCode has the identical signature.
	''' </summary>
	Sub SearchByKey0(ByVal sSLCode As String, ByVal sPCode As String)
	Sub SearchBySLCodePCode(ByVal sSLCode As String, ByVal sPCode As String)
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
	''' The source must be the concrete MTADDF class.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTADDF) As Boolean
	Function Zap() As Boolean
End Interface
Public Interface IMTADDFRecord
    Property sSLCode() As String
    Property sPCode() As String
    Property sngDiscPer() As Single
    Function Clone() As IMTADDFRecord
End Interface
