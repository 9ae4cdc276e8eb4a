' Declares a table's full contract: thirty-one field properties and seven indexes. Each index is
' reachable through SearchByKeyN or an equally parameterised named search, plus a parameterless
' PopulateKeyN. The table also has eight cursor Find methods and Boolean write operations.
' IMTACVATRecord carries the same fields and a Clone but no Open, Find or write members, so a
' record copy cannot act on the table. Several money fields are Decimal values marshalled as OLE
' Automation currency.
Imports System.Runtime.InteropServices

Public Interface IMTACVAT
	Property sCurrent() As String
	Property sIndicator() As String
	''' <summary>
	''' bSysCalced is a Short, not a Boolean, so it is set and compared as a number.
	''' </summary>
	Property bSysCalced() As Short
	Property lBatch() As Integer
	Property sRetDate() As String
	Property sECSLDate() As String
	''' <summary>
	''' dBatchDate, like dChgDate, is a plain Integer; no date conversion takes place at this
	''' interface.
	''' </summary>
	Property dBatchDate() As Integer
	Property sIO() As String
	Property sCode() As String
	Property sTrxRef() As String
	Property sSource() As String
	Property sType() As String
	''' <summary>
	''' Currency marshalling stores the Decimal as a 64-bit integer scaled by 10,000: 99.99 becomes
	''' 999900, and digits past the fourth decimal place cannot be represented.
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
	''' cVATAmt and sngVatRate are each indexed by a single Integer x. The rate is a Single, so it
	''' holds about seven significant digits, while the amount keeps currency precision.
	''' </summary>
	Property cVATAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property sngVatRate(ByVal x As Integer) As Single
	Property lBankAcc() As Integer
	Property sBankDep() As String
	Property iUnAllocRate() As Short
	Property sHasRCSL() As String
	Property sIsCISTransaction() As String
	Property cCISLabourAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cCISMaterialAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cCISOtherTaxableAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cRCSLAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTACVAT
	Function CRC() As Integer

	ReadOnly Property TableName As String
	ReadOnly Property Count As Integer
	ReadOnly Property Length As Integer

	Function ReIndex() As Boolean
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	''' <summary>
	''' Index 0 takes only lBatch; index 4 uses the same lBatch with sCurrent placed in front of it.
	''' </summary>
	Sub SearchByKey0(ByVal lBatch As Integer)
	Sub SearchByBatch(ByVal lBatch As Integer)
	Sub PopulateKey0()

	''' <summary>
	''' Index 1 takes dBatchDate alone, while index 3 puts sRetDate before the same dBatchDate.
	''' </summary>
	Sub SearchByKey1(ByVal dBatchDate As Integer)
	Sub SearchByBatchDate(ByVal dBatchDate As Integer)
	Sub PopulateKey1()

	''' <summary>
	''' Three-part key taking sYEN, sCountry and sVATNum in that order. Index 6 reuses sYEN as its
	''' leading part, followed by sRetDate.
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

	''' <summary>
	''' sECSLDate is a String, unlike the Integer dBatchDate keys, so callers pass it as text.
	''' </summary>
	Sub SearchByKey5(ByVal sECSLDate As String)
	Sub SearchByECSLDate(ByVal sECSLDate As String)
	Sub PopulateKey5()

	Sub SearchByKey6(ByVal sYEN As String, ByVal sRetDate As String)
	Sub SearchByYENRetDate(ByVal sYEN As String, ByVal sRetDate As String)
	Sub PopulateKey6()

	''' <summary>
	''' Every Find method takes an optional btrLock defaulting to btrLock.None and returns only a
	''' Boolean.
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
	''' Requires the concrete MTACVAT class, not IMTACVAT.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTACVAT) As Boolean
	Function Zap() As Boolean
End Interface
''' <summary>
''' Repeats the table's thirty-one field properties with identical types and currency marshalling
''' but no table operations; Clone returns the record interface.
''' </summary>
Public Interface IMTACVATRecord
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
    Property cCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sYEN() As String
    Property sCountry() As String
    Property sVATNum() As String
    Property sGS() As String
    Property sChgWho() As String
    Property dChgDate() As Integer
    Property cServiceAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cVATAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sngVatRate(ByVal x As Integer) As Single
    Property lBankAcc() As Integer
    Property sBankDep() As String
    Property iUnAllocRate() As Short
    Property sHasRCSL() As String
    Property sIsCISTransaction() As String
    Property cCISLabourAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCISMaterialAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCISOtherTaxableAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cRCSLAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Function Clone() As IMTACVATRecord
End Interface
