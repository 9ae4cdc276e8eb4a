' Declares the members an MTAVAT accessor must offer: one property per column of the row it holds,
' and members that open the table file, fill six keys, move between records and write them. The
' search and PopulateKey members are Subs, so any effect they have stays in the object's state,
' while Find, Update, Insert, Zap and ReIndex return a Boolean for the caller to test.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Public Interface IMTAVAT
	
	Property sCurrent() As String
	
	Property sIndicator() As String
	
	Property bSysCalced() As Short
	
	Property lBatch() As Integer
	
	Property sRetDate() As String
	
	Property sECSLDate() As String
	
	Property dBatchDate() As Integer
	
	Property sIO() As String
	
	Property sCode() As String
	
	Property sTrxRef() As String
	
	Property sSource() As String
	
	Property sType() As String
	
	''' <summary>
	''' Under COM interop the Decimal crosses as an OLE CURRENCY, a 64-bit integer scaled by 10,000,
	''' so 12.5 travels as 125000 and only four decimal places survive; the other currency columns
	''' follow the same rule.
	''' </summary>
	Property cCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
	
	Property sYEN() As String
	
	Property sCountry() As String
	
	Property sVATNum() As String
	
	Property sGS() As String
	
	Property sChgWho() As String
	
	Property dChgDate() As Integer
	
	Property cServiceAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	
	''' <summary>
	''' Indexed by an Integer x, so one column holds several amounts reached by position; sngVatRate
	''' takes the same kind of index.
	''' </summary>
	Property cVATAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
	
	Property sngVatRate(ByVal x As Integer) As Single
	
	Property lCVATBankAcc() As Integer
	
	Property sCVATBankDep() As String
	
	Property iCVATUnAllocRate() As Short
	
	Property sHasRCSL() As String
	
	Property sIsCISTransaction() As String
	
	Property cCISLabourAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	
	Property cCISMaterialAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	
	Property cCISOtherTaxableAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	
	Property cRCSLAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	' Generic database access methods
	Function RecordLengthIsValid() As Boolean
	
	Function GetLastError() As Integer
	
	Function Clone() As IMTAVAT
	
	Function CRC() As Integer
	
	ReadOnly Property TableName() As String
	
	ReadOnly Property Count() As Integer
	
	ReadOnly Property Length() As Integer
	
	Function ReIndex() As Boolean
	
	''' <summary>
	''' Only DataPath is required; otherwise OpenMode falls back to btrOpen.Normal and TrxID to
	''' eTrxIDs.eTrxNone.
	''' </summary>
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	
	Function Close() As Boolean
	
	' Primary key for file MTAVAT
	Sub SearchByKey0(ByVal lBatch As Integer)
	
	''' <summary>
	''' Same parameter list as SearchByKey0.
	''' </summary>
	Sub SearchByBatch(ByVal lBatch As Integer)
	
	Sub PopulateKey0()
	
	Sub SearchByKey1(ByVal dBatchDate As Integer)
	
	Sub SearchByBatchDate(ByVal dBatchDate As Integer)
	
	Sub PopulateKey1()
	
	''' <summary>
	''' Key 2's fields are passed in the order sYEN, sCountry, sVATNum, and the named twin keeps
	''' that order.
	''' </summary>
	Sub SearchByKey2(ByVal sYEN As String, ByVal sCountry As String, ByVal sVATNum As String)
	
	Sub SearchByYENCountryVATNum(ByVal sYEN As String, ByVal sCountry As String, ByVal sVATNum As String)
	
	Sub PopulateKey2()
	
	Sub SearchByKey3(ByVal sRetDate As String, ByVal dBatchDate As Integer)
	
	Sub SearchByRetDateBatchDate(ByVal sRetDate As String, ByVal dBatchDate As Integer)
	
	Sub PopulateKey3()
	
	Sub SearchByKey4(ByVal sCurrent As String, ByVal lBatch As Integer)
	
	Sub SearchByCurrentBatch(ByVal sCurrent As String, ByVal lBatch As Integer)
	
	Sub PopulateKey4()
	
	Sub SearchByKey5(ByVal sYEN As String, ByVal sECSLDate As String, ByVal sSource As String)
	
	Sub SearchByYENECSLDateSource(ByVal sYEN As String, ByVal sECSLDate As String, ByVal sSource As String)
	
	Sub PopulateKey5()
	
	''' <summary>
	''' Each Find member's optional btrLock defaults to btrLock.None.
	''' </summary>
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
	''' Takes the concrete MTAVAT class, so a caller holding only IMTAVAT must cast before passing
	''' the source row.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTAVAT) As Boolean
	
	Function Zap() As Boolean
	
End Interface
