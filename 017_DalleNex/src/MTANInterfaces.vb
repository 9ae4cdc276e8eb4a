' Declares the contracts for seven record-based tables, each as a pair: a table interface that
' adds file, index, search and data members to the row's fields, and a record interface with the
' same fields plus Clone. A caller opens a table, loads key values through a SearchBy or
' PopulateKey member or the field properties, then calls a Find method. The Find methods take only
' an optional lock type, so they can only search with key state the object already holds. Update,
' Insert and Zap take no arguments either. Option Strict On makes every narrowing conversion into
' the Short and Single fields explicit.
Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices


''' <summary>
''' Table contract with four search keys built from different field combinations. Key2 takes
''' lTaxYear, iPeriod, sType and dDate in the same order and types as Key0 of IMTAIR35T, so the same
''' four values can be passed to either table's search.
''' </summary>
Public Interface IMTAIR35P
	
	Property sCurrent() As String
	Property lTaxYear() As Integer
	''' <summary>
	''' Short range is -32768 to 32767. Under Option Strict an Integer period must pass through
	''' CShort before assignment, and a value above 32767 overflows there.
	''' </summary>
	Property iPeriod() As Short
	Property sType() As String
	''' <summary>
	''' Held as Integer, so any conversion to or from a calendar date happens outside this contract.
	''' dDate is a segment of three of the four keys (Key1, Key2 and Key3).
	''' </summary>
	Property dDate() As Integer
	Property lPmtBatch() As Integer
	Property iPmtAllocLine() As Short
	Property lTrxBatch() As Integer
	Property lSubmitYear() As Integer
	''' <summary>
	''' OLE Currency is a 64-bit integer scaled by 10,000. A Decimal such as 12.34567 therefore
	''' crosses a COM boundary as 12.3457, and amounts beyond about ±922 trillion cannot be
	''' represented. The same rule holds for every Currency-marshaled property in these interfaces.
	''' </summary>
	Property cPmtAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

	'Error Handling

	Function RecordLengthIsValid() As Boolean
	''' <summary>
	''' The only member that returns an error code. The Boolean results of Open, Close, Find and the
	''' data operations carry no detail of their own.
	''' </summary>
	Function GetLastError() As Integer

	''' <summary>
	''' Returns the interface type rather than a class, so a caller holding only IMTAIR35P can copy
	''' the object without knowing its implementation.
	''' </summary>
	Function Clone() As IMTAIR35P

	Function CRC() As Integer

	''' <summary>
	''' These three are read-only, so nothing assigned through the interface can change them.
	''' </summary>
	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer

	Function ReIndex() As Boolean

	'File Operations
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = DalleNex.eTrxIDs.eTrxNone) As Boolean
	''' <summary>
	''' Counterpart of Open. Open's FileName, OpenMode and TrxID are optional, and the last two
	''' default to btrOpen.Normal and eTrxIDs.eTrxNone, so a call with DataPath alone compiles.
	''' </summary>
	Function Close() As Boolean

	'Index Operations
	Sub SearchByKey0(ByVal sCurrent As String, ByVal lPmtBatch As Integer, ByVal iPmtAllocLine As Short)
	''' <summary>
	''' Takes the same three parameters in the same order as SearchByKey0. Every numbered key in
	''' these interfaces has a twin like this, named after its fields.
	''' </summary>
	Sub SearchByCurrentPmtBatchPmtAllocLine(ByVal sCurrent As String, ByVal lPmtBatch As Integer, ByVal iPmtAllocLine As Short)
	''' <summary>
	''' Takes no arguments, unlike the SearchBy pair, so it can only draw key values from state the
	''' object already holds, such as the field properties.
	''' </summary>
	Sub PopulateKey0()

	''' <summary>
	''' Segment order is lSubmitYear, then lTrxBatch, then dDate, and callers must pass them in that
	''' order.
	''' </summary>
	Sub SearchByKey1(ByVal lSubmitYear As Integer, ByVal lTrxBatch As Integer, ByVal dDate As Integer)
	Sub SearchBySubmitYearTrxBatchDate(ByVal lSubmitYear As Integer, ByVal lTrxBatch As Integer, ByVal dDate As Integer)
	Sub PopulateKey1()

	''' <summary>
	''' The only key of this table with a String segment in the middle (sType third). Key0 starts
	''' with the String sCurrent.
	''' </summary>
	Sub SearchByKey2(ByVal lTaxYear As Integer, ByVal iPeriod As Short, ByVal sType As String, ByVal dDate As Integer)
	Sub SearchByTaxYearPeriodTypeDate(ByVal lTaxYear As Integer, ByVal iPeriod As Short, ByVal sType As String, ByVal dDate As Integer)
	Sub PopulateKey2()

	''' <summary>
	''' Same fields as Key1 without the leading lSubmitYear, so a caller can position by batch and
	''' date across all submit years.
	''' </summary>
	Sub SearchByKey3(ByVal lTrxBatch As Integer, ByVal dDate As Integer)
	Sub SearchByTrxBatchDate(ByVal lTrxBatch As Integer, ByVal dDate As Integer)
	Sub PopulateKey3()

	'Find Operations
	Function FindExact(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	''' <summary>
	''' Each Find method takes only an optional btrLock that defaults to None, so a plain call
	''' requests no lock. The return is a Boolean success flag.
	''' </summary>
	Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindLast(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindNext(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean

	'Data Operations
	Function Update() As Boolean
	Function Insert() As Boolean
	''' <summary>
	''' Typed to the concrete MTAIR35P class, not the interface. The argument must be an MTAIR35P
	''' instance or a subclass; another type that only implements IMTAIR35P does not fit.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTAIR35P) As Boolean
	Function Zap() As Boolean

End Interface

''' <summary>
''' Carries the same eleven fields as IMTAIR35P, in the same order and types, with no file, key or
''' find members.
''' </summary>
Public Interface IMTAIR35PRecord

	Property sCurrent() As String
	Property lTaxYear() As Integer
	Property iPeriod() As Short
	Property sType() As String
	Property dDate() As Integer
	Property lPmtBatch() As Integer
	Property iPmtAllocLine() As Short
	Property lTrxBatch() As Integer
	Property lSubmitYear() As Integer
	Property cPmtAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

	''' <summary>
	''' Returns the record interface, so copies stay detached from any table object.
	''' </summary>
	Function Clone() As IMTAIR35PRecord

End Interface

''' <summary>
''' Table contract with a single key, lTaxYear. Most of its fields are indexed Currency properties
''' rather than scalars.
''' </summary>
Public Interface IMTAIR35S
	
	Property lTaxYear() As Integer
	
	''' <summary>
	''' Each of the five Currency properties below takes one Integer index x. The interface states
	''' no range for x, so valid indexes are defined by whatever implements it.
	''' </summary>
	Property cQualIncNet(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

	Property cQualIncPaid(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

	Property cAllowExpNet(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

	Property cAllowExpVAT(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

	Property cAllowExpPaid(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

	''' <summary>
	''' A Single, unlike the Decimal amounts. Under Option Strict, cAllowExpNet(x) * sngAllowPerc
	''' yields a Single and needs CDec before it goes back into a Currency property. Single keeps
	''' about seven significant digits, so 1234567.89 held as Single becomes 1234567.875.
	''' </summary>
	Property sngAllowPerc() As Single

	'Error Handling

	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer

	Function Clone() As IMTAIR35S

	Function CRC() As Integer

	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer

	Function ReIndex() As Boolean

	'File Operations
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = DalleNex.eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	'Index Operations
	Sub SearchByKey0(ByVal lTaxYear As Integer)
	''' <summary>
	''' Named twin of SearchByKey0, with the same single lTaxYear parameter.
	''' </summary>
	Sub SearchByTaxYear(ByVal lTaxYear As Integer)
	Sub PopulateKey0()

	'Find Operations
	Function FindExact(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindLast(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindNext(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean

	'Data Operations
	Function Update() As Boolean
	Function Insert() As Boolean
	''' <summary>
	''' Requires the concrete MTAIR35S class, as with the other tables' InsertFromSimilarTable.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTAIR35S) As Boolean
	Function Zap() As Boolean

End Interface

''' <summary>
''' Same fields as IMTAIR35S, including the five indexed Currency properties taking x, plus Clone.
''' </summary>
Public Interface IMTAIR35SRecord

	Property lTaxYear() As Integer
	
	Property cQualIncNet(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

	Property cQualIncPaid(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

	Property cAllowExpNet(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

	Property cAllowExpVAT(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

	Property cAllowExpPaid(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

	Property sngAllowPerc() As Single

	Function Clone() As IMTAIR35SRecord

End Interface

''' <summary>
''' Table contract with two keys. Key0 mirrors IMTAIR35P's Key2 segment for segment, and Key1 is the
''' single field lBatch.
''' </summary>
Public Interface IMTAIR35T
	
	Property lTaxYear() As Integer
	Property iPeriod() As Short
	Property sType() As String
	Property dDate() As Integer
	''' <summary>
	''' Integer batch number and the sole segment of Key1.
	''' </summary>
	Property lBatch() As Integer

	'Error Handling

	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer

	Function Clone() As IMTAIR35T

	Function CRC() As Integer

	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer

	Function ReIndex() As Boolean

	'File Operations
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = DalleNex.eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	'Index Operations
	Sub SearchByKey0(ByVal lTaxYear As Integer, ByVal iPeriod As Short, ByVal sType As String, ByVal dDate As Integer)
	''' <summary>
	''' Same four parameters, same order and types as SearchByKey0.
	''' </summary>
	Sub SearchByTaxYearPeriodTypeDate(ByVal lTaxYear As Integer, ByVal iPeriod As Short, ByVal sType As String, ByVal dDate As Integer)
	Sub PopulateKey0()

	Sub SearchByKey1(ByVal lBatch As Integer)
	Sub SearchByBatch(ByVal lBatch As Integer)
	Sub PopulateKey1()

	'Find Operations
	Function FindExact(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindLast(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindNext(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean

	'Data Operations
	Function Update() As Boolean
	Function Insert() As Boolean
	Function InsertFromSimilarTable(ByVal Table As MTAIR35T) As Boolean
	Function Zap() As Boolean

End Interface

''' <summary>
''' Same five fields as IMTAIR35T plus Clone.
''' </summary>
Public Interface IMTAIR35TRecord

	Property lTaxYear() As Integer
	Property iPeriod() As Short
	Property sType() As String
	Property dDate() As Integer
	Property lBatch() As Integer

	Function Clone() As IMTAIR35TRecord

End Interface

''' <summary>
''' Table contract with three keys. Key2 puts dCalcDate in front of Key0's lBatch and iLinum, so
''' rows can be walked by calculation date and then by batch and line.
''' </summary>
Public Interface IMTAITRN
	
	Property lBatch() As Integer
	Property dCalcDate() As Integer
	Property XXXsInvNum() As String
	Property dInvDate() As Integer
	Property lInvBatch() As Integer
	''' <summary>
	''' Currency-marshaled like the other amounts, so the four-decimal rounding applies when it
	''' crosses COM.
	''' </summary>
	Property cInvOSBal() As <MarshalAs(UnmanagedType.Currency)> Decimal
	''' <summary>
	''' A Single, while cInvOSBal and cInterestAmt are Decimal. Decimal widens to Single, so
	''' cInvOSBal * sngInterestRate is a Single, for example 1000 * 0.05 gives 50. Option Strict
	''' then requires CDec before the result can be assigned to cInterestAmt.
	''' </summary>
	Property sngInterestRate() As Single
	Property cInterestAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property dDateFrom() As Integer
	Property dDateTo() As Integer
	''' <summary>
	''' A Short, while dDateFrom and dDateTo are Integer. dDateTo - dDateFrom is an Integer and
	''' needs CShort before assignment, and a difference above 32767 overflows.
	''' </summary>
	Property iNoDays() As Short
	''' <summary>
	''' Short line number. It is the second segment of Key0 and the third of Key2.
	''' </summary>
	Property iLinum() As Short
	Property sTrxRef() As String

	'Error Handling

	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer

	Function Clone() As IMTAITRN

	Function CRC() As Integer

	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer

	Function ReIndex() As Boolean

	'File Operations
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = DalleNex.eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	'Index Operations
	Sub SearchByKey0(ByVal lBatch As Integer, ByVal iLinum As Short)
	Sub SearchByBatchLinum(ByVal lBatch As Integer, ByVal iLinum As Short)
	Sub PopulateKey0()

	Sub SearchByKey1(ByVal lInvBatch As Integer)
	''' <summary>
	''' Key1 has the single segment lInvBatch, which the interface does not mark as unique.
	''' </summary>
	Sub SearchByInvBatch(ByVal lInvBatch As Integer)
	Sub PopulateKey1()

	Sub SearchByKey2(ByVal dCalcDate As Integer, ByVal lBatch As Integer, ByVal iLinum As Short)
	''' <summary>
	''' Parameter order is dCalcDate, lBatch, iLinum, the same as SearchByKey2.
	''' </summary>
	Sub SearchByCalcDateBatchLinum(ByVal dCalcDate As Integer, ByVal lBatch As Integer, ByVal iLinum As Short)
	Sub PopulateKey2()

	'Find Operations
	Function FindExact(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindLast(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindNext(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean

	'Data Operations
	Function Update() As Boolean
	Function Insert() As Boolean
	''' <summary>
	''' Requires the concrete MTAITRN class.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTAITRN) As Boolean
	Function Zap() As Boolean

End Interface

''' <summary>
''' Same thirteen fields as IMTAITRN plus Clone.
''' </summary>
Public Interface IMTAITRNRecord
	
	Property lBatch() As Integer
	Property dCalcDate() As Integer
	Property XXXsInvNum() As String
	Property dInvDate() As Integer
	Property lInvBatch() As Integer
	Property cInvOSBal() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property sngInterestRate() As Single
	Property cInterestAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property dDateFrom() As Integer
	Property dDateTo() As Integer
	Property iNoDays() As Short
	Property iLinum() As Short
	Property sTrxRef() As String

	Function Clone() As IMTAITRNRecord

End Interface

''' <summary>
''' Table contract with two keys: Key0 is lUniqueID alone, and Key1 pairs lTypeID with the String
''' sDesc.
''' </summary>
Public Interface IMTALISTS
	
	Property lUniqueID() As Integer
	Property lTypeID() As Integer
	Property sDesc() As String

	'Error Handling

	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer

	Function Clone() As IMTALISTS

	Function CRC() As Integer

	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer

	Function ReIndex() As Boolean

	'File Operations
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = DalleNex.eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	'Index Operations
	Sub SearchByKey0(ByVal lUniqueID As Integer)
	Sub SearchByUniqueID(ByVal lUniqueID As Integer)
	Sub PopulateKey0()

	Sub SearchByKey1(ByVal lTypeID As Integer, ByVal sDesc As String)
	''' <summary>
	''' lTypeID comes first, so searches group by type before description.
	''' </summary>
	Sub SearchByTypeIDDesc(ByVal lTypeID As Integer, ByVal sDesc As String)
	Sub PopulateKey1()

	'Find Operations
	Function FindExact(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindLast(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindNext(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean

	'Data Operations
	Function Update() As Boolean
	Function Insert() As Boolean
	''' <summary>
	''' Requires the concrete MTALISTS class.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTALISTS) As Boolean
	Function Zap() As Boolean

End Interface

''' <summary>
''' Same three fields as IMTALISTS plus Clone.
''' </summary>
Public Interface IMTALISTSRecord

	Property lUniqueID() As Integer
	Property lTypeID() As Integer
	Property sDesc() As String

	Function Clone() As IMTALISTSRecord

End Interface

''' <summary>
''' Table contract with one composite key of two Shorts followed by a String.
''' </summary>
Public Interface IMTALOOKP
	
	Property iIndex() As Short
	Property iKey() As Short
	Property sUserCode() As String

	''' <summary>
	''' Indexed Short property taking one Integer x. Like the other indexed properties, the
	''' interface sets no bounds.
	''' </summary>
	Property iWidth(ByVal x As Integer) As Short

	'Error Handling

	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer

	Function Clone() As IMTALOOKP

	Function CRC() As Integer

	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer

	Function ReIndex() As Boolean

	'File Operations
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = DalleNex.eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	'Index Operations
	Sub SearchByKey0(ByVal iIndex As Short, ByVal iKey As Short, ByVal sUserCode As String)
	''' <summary>
	''' Parameter order is iIndex, iKey, sUserCode, matching SearchByKey0.
	''' </summary>
	Sub SearchByIndexKeyUserCode(ByVal iIndex As Short, ByVal iKey As Short, ByVal sUserCode As String)
	Sub PopulateKey0()

	'Find Operations
	Function FindExact(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindLast(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindNext(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean

	'Data Operations
	Function Update() As Boolean
	Function Insert() As Boolean
	''' <summary>
	''' Requires the concrete MTALOOKP class.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTALOOKP) As Boolean
	Function Zap() As Boolean

End Interface

''' <summary>
''' Same fields as IMTALOOKP, including indexed iWidth, plus Clone.
''' </summary>
Public Interface IMTALOOKPRecord
	
	Property iIndex() As Short
	Property iKey() As Short
	Property sUserCode() As String
	
	Property iWidth(ByVal x As Integer) As Short
	
	Function Clone() As IMTALOOKPRecord

End Interface

''' <summary>
''' Table contract whose three keys nest. Key0 is sCode, Key1 puts sGroup in front of sCode, and
''' Key2 puts sSummary in front of sGroup and sCode.
''' </summary>
Public Interface IMTAMCOD
	
	Property sCode() As String
	Property sGroup() As String
	Property sSummary() As String
	Property sDesc() As String
	Property dEntered() As Integer
	Property dFirstSale() As Integer
	Property dLastSale() As Integer
	Property lOrders() As Integer
	Property cNetSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cNetCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cFixCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property sClosed() As String
	Property sReport() As String
	Property sIncBBF() As String
	Property sRunBal() As String
	Property sCalYr() As String
	Property sNotes() As String
	''' <summary>
	''' The four Fin properties each take two Integer indexes, x and y, with no bounds stated. Their
	''' YTD counterparts below are plain scalars with matching types.
	''' </summary>
	Property lFinOrders(ByVal x As Integer, ByVal y As Integer) As Integer
	Property cFinSales(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
	''' <summary>
	''' Scalar Integer counterpart of lFinOrders. The interface does not tie its value to the
	''' indexed entries.
	''' </summary>
	Property lYTDFinOrders() As Integer
	Property cYTDFinSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cYTDFinCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cYTDFinFixed() As <MarshalAs(UnmanagedType.Currency)> Decimal
	''' <summary>
	''' Integer field outside every key of this table.
	''' </summary>
	Property lActivityType() As Integer
	Property sMediaCode() As String

	'Error Handling

	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer

	Function Clone() As IMTAMCOD

	Function CRC() As Integer

	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer

	Function ReIndex() As Boolean

	'File Operations
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = DalleNex.eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	'Index Operations
	Sub SearchByKey0(ByVal sCode As String)
	''' <summary>
	''' Named twin of SearchByKey0, with the single sCode parameter.
	''' </summary>
	Sub SearchByCode(ByVal sCode As String)
	Sub PopulateKey0()

	Sub SearchByKey1(ByVal sGroup As String, ByVal sCode As String)
	''' <summary>
	''' Parameter order is sGroup then sCode, the reverse of how a caller might list them from the
	''' fields above.
	''' </summary>
	Sub SearchByGroupCode(ByVal sGroup As String, ByVal sCode As String)
	Sub PopulateKey1()

	Sub SearchByKey2(ByVal sSummary As String, ByVal sGroup As String, ByVal sCode As String)
	''' <summary>
	''' Three Strings in the order sSummary, sGroup, sCode. A swap compiles silently because all
	''' three share one type.
	''' </summary>
	Sub SearchBySummaryGroupCode(ByVal sSummary As String, ByVal sGroup As String, ByVal sCode As String)
	Sub PopulateKey2()

	'Find Operations
	Function FindExact(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindLast(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindNext(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
	Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean

	'Data Operations
	Function Update() As Boolean
	Function Insert() As Boolean
	''' <summary>
	''' Requires the concrete MTAMCOD class.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTAMCOD) As Boolean
	Function Zap() As Boolean

End Interface

''' <summary>
''' Same twenty-seven fields as IMTAMCOD, including the four two-index properties, plus Clone.
''' </summary>
Public Interface IMTAMCODRecord

	Property sCode() As String
	Property sGroup() As String
	Property sSummary() As String
	Property sDesc() As String
	Property dEntered() As Integer
	Property dFirstSale() As Integer
	Property dLastSale() As Integer
	Property lOrders() As Integer
	Property cNetSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cNetCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cFixCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property sClosed() As String
	Property sReport() As String
	Property sIncBBF() As String
	Property sRunBal() As String
	Property sCalYr() As String
	Property sNotes() As String
	Property lFinOrders(ByVal x As Integer, ByVal y As Integer) As Integer
	Property cFinSales(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property lYTDFinOrders() As Integer
	Property cYTDFinSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cYTDFinCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cYTDFinFixed() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property lActivityType() As Integer
	Property sMediaCode() As String

	''' <summary>
	''' Returns the record interface, in keeping with the other record contracts.
	''' </summary>
	Function Clone() As IMTAMCODRecord

End Interface
