' Declares the contract for an MTAVATRT accessor, whose row mixes reference and status strings,
' Integer date and id columns, version numbers and five indexed currency columns. Three keys are
' offered: key 0 on lRecordId, key 1 on sRefNum, and key 2 on sRefNum followed by sVATCancelled,
' each with a numbered and a named search Sub and a PopulateKey Sub, followed by the shared find
' and write members.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Public Interface IMTAVATRT
	
	Property lRecordId() As Integer
	
	Property sRefNum() As String
	
	''' <summary>
	''' Date columns here are Integers, not Date values, so comparing or ordering them is plain
	''' numeric work.
	''' </summary>
	Property dDateSubmitted() As Integer
	
	Property sVATCancelled() As String
	
	Property sSubmittedBy() As String
	
	Property lBankPaymentBatchId() As Integer
	
	Property lFlatRateBatchId() As Integer
	
	''' <summary>
	''' cVATValuesAdjustment and cVATValuesSubmitted each take an Integer index x, so one row
	''' carries a set of adjustment amounts and a set of submitted amounts reached by position, each
	''' marshalled as OLE CURRENCY with four decimal places.
	''' </summary>
	Property cVATValuesAdjustment(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
	
	Property cVATValuesSubmitted(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
	
	Property sNotes() As String
	
	Property dDatePaid() As Integer
	
	Property dStartDate() As Integer
	
	Property dEndDate() As Integer
	
	Property sFileMethod() As String
	
	Property sLegacy() As String
	
	Property sCashAccounting() As String
	
	Property sLegacyHasBeenCalculated() As String
	
	Property dDateFiled() As Integer
	
	Property cVATFlatRateAdjustment() As <MarshalAs(UnmanagedType.Currency)> Decimal
	
	Property sProdVer() As String
	
	Property sBuffer1() As String
	
	Property iMajVer() As Short
	
	Property iMinVer() As Short
	
	Property lBuildNum() As Integer
	
	Property lVarNoteId() As Integer
	
	''' <summary>
	''' The three cVAT3ES properties are indexed the same way, giving calculated, adjustment and
	''' submitted sets side by side.
	''' </summary>
	Property cVAT3ESValuesCalculated(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
	
	Property cVAT3ESValuesAdjustment(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
	
	Property cVAT3ESValuesSubmitted(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
	' Generic database access methods
	Function RecordLengthIsValid() As Boolean
	
	Function GetLastError() As Integer
	
	Function Clone() As IMTAVATRT
	
	Function CRC() As Integer
	
	ReadOnly Property TableName() As String
	
	ReadOnly Property Count() As Integer
	
	ReadOnly Property Length() As Integer
	
	Function ReIndex() As Boolean
	
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	
	Function Close() As Boolean
	
	' Primary key for file MTAVATRT
	Sub SearchByKey0(ByVal lRecordId As Integer)
	
	Sub SearchByRecordId(ByVal lRecordId As Integer)
	
	''' <summary>
	''' PopulateKey members take no arguments, so they can only draw on the row values the object
	''' already holds.
	''' </summary>
	Sub PopulateKey0()
	
	Sub SearchByKey1(ByVal sRefNum As String)
	
	Sub SearchByRefNum(ByVal sRefNum As String)
	
	Sub PopulateKey1()
	
	Sub SearchByKey2(ByVal sRefNum As String, ByVal sVATCancelled As String)
	
	Sub SearchByRefNumVATCancelled(ByVal sRefNum As String, ByVal sVATCancelled As String)
	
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
	''' Requires the concrete MTAVATRT class.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTAVATRT) As Boolean
	
	Function Zap() As Boolean
	
End Interface
