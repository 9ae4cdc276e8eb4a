' Declares a table with two indexes that both involve lBatch, eleven field properties, and a
' record-only interface with the same fields. Four of the fields are Decimal amounts marshalled as
' OLE Automation currency. The rest are codes, notes, an Integer date and Integer identifiers.
' Table members follow the same Open, Search, PopulateKey, Find and write pattern, each reporting
' its outcome as a Boolean.
Imports System.Runtime.InteropServices

Public Interface IMTADISP
	Property sCode() As String
	Property lBatch() As Integer
	Property sNotes() As String
	Property dDate() As Integer
	Property sWho() As String
	''' <summary>
	''' The four currency amounts are independent properties, and no member here derives one from
	''' another.
	''' </summary>
	Property cTransactionValue() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cOutstandingValue() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cDisputedAmount() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cLeftToPayAmount() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property lVarNoteId() As Integer
	Property lDisputeReasonID() As Integer
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTADISP
	Function CRC() As Integer

	ReadOnly Property TableName As String
	ReadOnly Property Count As Integer
	ReadOnly Property Length As Integer

	Function ReIndex() As Boolean
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	''' <summary>
	''' Index 0 matches on lBatch alone; index 1 leads with sCode, then lBatch.
	''' </summary>
	Sub SearchByKey0(ByVal lBatch As Integer)
	Sub SearchByBatch(ByVal lBatch As Integer)
	Sub PopulateKey0()

	Sub SearchByKey1(ByVal sCode As String, ByVal lBatch As Integer)
	Sub SearchByCodeBatch(ByVal sCode As String, ByVal lBatch As Integer)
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
	''' Requires the concrete MTADISP class.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTADISP) As Boolean
	Function Zap() As Boolean
End Interface
''' <summary>
''' Eleven fields and a Clone returning IMTADISPRecord, with no table operations.
''' </summary>
Public Interface IMTADISPRecord
    Property sCode() As String
    Property lBatch() As Integer
    Property sNotes() As String
    Property dDate() As Integer
    Property sWho() As String
    Property cTransactionValue() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cOutstandingValue() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cDisputedAmount() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cLeftToPayAmount() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property lVarNoteId() As Integer
    Property lDisputeReasonID() As Integer
    Function Clone() As IMTADISPRecord
End Interface
