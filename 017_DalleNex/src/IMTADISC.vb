' Declares a table keyed only by an Integer batch number, holding two currency amounts, a Single
' percentage and Integer date-named fields, with a matching record interface. Table callers open
' it and search through SearchByKey0 or its same-signature named twin. They step with the Find
' methods under an optional lock and write with Update, Insert or Zap, each reporting a Boolean
' result.
Imports System.Runtime.InteropServices

Public Interface IMTADISC
	Property lBatch() As Integer
	Property sSource() As String
	Property sDiscType() As String
	''' <summary>
	''' Both amounts marshal as OLE Automation currency, fixed at four decimal places: 150.5 crosses
	''' as 1505000.
	''' </summary>
	Property cDiscAblAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	''' <summary>
	''' The percentage is a Single while the amounts are Decimal, so arithmetic mixing them converts
	''' between the types.
	''' </summary>
	Property sngDiscPerc() As Single
	Property dDiscDue() As Integer
	Property iDiscDays() As Short
	''' <summary>
	''' dApprovedOn is indexed by one Integer x, giving several Integer values under one name.
	''' </summary>
	Property dApprovedOn(ByVal x As Integer) As Integer
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTADISC
	Function CRC() As Integer

	ReadOnly Property TableName As String
	ReadOnly Property Count As Integer
	ReadOnly Property Length As Integer

	Function ReIndex() As Boolean
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	''' <summary>
	''' One index only, so every keyed lookup goes through lBatch.
	''' </summary>
	Sub SearchByKey0(ByVal lBatch As Integer)
	Sub SearchByBatch(ByVal lBatch As Integer)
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
	''' Takes the concrete MTADISC class.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTADISC) As Boolean
	Function Zap() As Boolean
End Interface
''' <summary>
''' Field-only mirror of the table interface with nine properties; Clone returns IMTADISCRecord.
''' </summary>
Public Interface IMTADISCRecord
    Property lBatch() As Integer
    Property sSource() As String
    Property sDiscType() As String
    Property cDiscAblAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sngDiscPerc() As Single
    Property dDiscDue() As Integer
    Property iDiscDays() As Short
    Property dApprovedOn(ByVal x As Integer) As Integer
    Function Clone() As IMTADISCRecord
End Interface
