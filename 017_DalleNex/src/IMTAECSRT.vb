''' <summary>
''' Defines a table of fifteen fields with three indexes: an Integer record ID, a period reference,
''' and that period reference extended by sECSLCancelled. Each index has a numbered search, a
''' same-signature named search and a parameterless PopulateKey. Find, Update, Insert and Zap return
''' Boolean, and IMTAECSRTRecord mirrors the fields with a Clone.
''' </summary>
Public Interface IMTAECSRT
	Property lRecordId() As Integer
	Property sPeriodRef() As String
	''' <summary>
	''' All five d-prefixed fields are Integers, not Date values.
	''' </summary>
	Property dDatePrepared() As Integer
	Property sECSLCancelled() As String
	Property sCancelledBy() As String
	Property dDateCancelled() As Integer
	Property sNotes() As String
	Property dStartDate() As Integer
	Property dEndDate() As Integer
	Property sPreparedBy() As String
	Property sFileMethod() As String
	Property dDateFiled() As Integer
	Property sFiledBy() As String
	''' <summary>
	''' sLegacy and sLegacyHasBeenCalculated are Strings, so any yes/no meaning they carry is
	''' encoded as text.
	''' </summary>
	Property sLegacy() As String
	Property sLegacyHasBeenCalculated() As String
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTAECSRT
	Function CRC() As Integer

	ReadOnly Property TableName As String
	ReadOnly Property Count As Integer
	ReadOnly Property Length As Integer

	Function ReIndex() As Boolean
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	''' <summary>
	''' lRecordId is the only Integer key; the other two indexes are String-based.
	''' </summary>
	Sub SearchByKey0(ByVal lRecordId As Integer)
	Sub SearchByRecordId(ByVal lRecordId As Integer)
	Sub PopulateKey0()

	''' <summary>
	''' Indexes 1 and 2 both lead with sPeriodRef; index 2 adds sECSLCancelled as a second part.
	''' </summary>
	Sub SearchByKey1(ByVal sPeriodRef As String)
	Sub SearchByPeriodRef(ByVal sPeriodRef As String)
	Sub PopulateKey1()

	Sub SearchByKey2(ByVal sPeriodRef As String, ByVal sECSLCancelled As String)
	Sub SearchByPeriodRefECSLCancelled(ByVal sPeriodRef As String, ByVal sECSLCancelled As String)
	Sub PopulateKey2()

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
	''' The source must be the concrete MTAECSRT class.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTAECSRT) As Boolean
	Function Zap() As Boolean
End Interface
''' <summary>
''' Field-only mirror of the table's fifteen properties; Clone returns IMTAECSRTRecord.
''' </summary>
Public Interface IMTAECSRTRecord
    Property lRecordId() As Integer
    Property sPeriodRef() As String
    Property dDatePrepared() As Integer
    Property sECSLCancelled() As String
    Property sCancelledBy() As String
    Property dDateCancelled() As Integer
    Property sNotes() As String
    Property dStartDate() As Integer
    Property dEndDate() As Integer
    Property sPreparedBy() As String
    Property sFileMethod() As String
    Property dDateFiled() As Integer
    Property sFiledBy() As String
    Property sLegacy() As String
    Property sLegacyHasBeenCalculated() As String
    Function Clone() As IMTAECSRTRecord
End Interface
