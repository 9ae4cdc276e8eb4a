' Declares the contracts for a family of record-based tables. Each table has two interfaces. The
' table interface combines the record's field properties with Open and Close, keyed searching,
' cursor-style Find navigation and writing. The lighter record interface repeats most of those
' field properties plus Clone, but has no file or key operations. Within a table interface, a key
' is chosen through SearchByKeyN, its same-signature named twin, or PopulateKeyN, and then a Find
' function, which takes no key arguments, moves through the table. Any key values therefore have
' to be kept in the implementing object between those calls. Open, Close, ReIndex, the Finds,
' Update, Insert and Zap all report success as a Boolean, and GetLastError returns an Integer.
Imports System.Runtime.InteropServices
Imports DRANOVAN.Data
Imports DRANOVAN.Data.Connection

''' <summary>
''' Table contract whose field properties come in three groups: string identifiers, values kept per
''' elvaLixYear and elvaLixPeriod, and single YTD figures plus an lProducts count.
''' </summary>
Public Interface IMTAPCAT
	Property sParent() As String
	Property sCategory() As String
	Property sDescription() As String
	''' <summary>
	''' Each period-indexed property takes a Year and a Period, so one record carries a grid of
	''' values with one cell per year/period pair, and each get or set touches one cell. Single
	''' keeps only about seven significant digits: a quantity of 16,777,217 cannot be held exactly
	''' and reads back as 16,777,216.
	''' </summary>
	Property sngQtyIn(ByVal Year As DalleNex.elvaLixYear, ByVal Period As DalleNex.elvaLixPeriod) As Single
	Property sngQtyOut(Year As elvaLixYear, Period As elvaLixPeriod) As Single
	Property sngQtySold(Year As elvaLixYear, Period As elvaLixPeriod) As Single
	''' <summary>
	''' Currency marshalling applies when these members are called across COM interop; plain .NET
	''' callers see an ordinary Decimal. As OLE Currency the value is a 64-bit integer scaled by
	''' 10,000, so it keeps four decimal places (12.34567 crosses as 12.3457) and cannot exceed
	''' about plus or minus 922 trillion.
	''' </summary>
	Property cSales(Year As elvaLixYear, Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cCost(Year As elvaLixYear, Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cPurch(Year As elvaLixYear, Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cValIn(Year As elvaLixYear, Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cValOut(Year As elvaLixYear, Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
	''' <summary>
	''' The YTD properties take no year or period, so each holds one figure per record. They are
	''' settable on their own, so nothing in this contract keeps them equal to any sum of the period
	''' cells.
	''' </summary>
	Property sngYTDQtyIn() As Single
	Property sngYTDQtyOut() As Single
	Property sngYTDQtySold() As Single
	Property cYTDSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cYTDCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cYTDPurch() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cYTDValIn() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cYTDValOut() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property lProducts() As Integer

	''' <summary>
	''' Record-level helpers: a length check, the last error code, a copy and an Integer checksum.
	''' Clone returns the full table contract, not the record interface.
	''' </summary>
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTAPCAT
	Function CRC() As Integer

	''' <summary>
	''' Read-only, so callers can inspect the table name, count and length but never set them
	''' through this interface.
	''' </summary>
	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer

	Function ReIndex() As Boolean
	''' <summary>
	''' Only DataPath is required. OpenMode defaults to btrOpen.Normal and TrxID to
	''' eTrxIDs.eTrxNone, so a one-argument call opens normally without tying the table to a
	''' transaction id.
	''' </summary>
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional OpenMode As btrOpen = [btrOpen].Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	''' <summary>
	''' SearchByKey0 and SearchByCategory take the same single argument and are two entry points to
	''' key 0. PopulateKey0 takes no arguments, so any key it builds can only come from the object's
	''' own state, such as field properties set beforehand.
	''' </summary>
	Sub SearchByKey0(ByVal sCategory As String)
	Sub SearchByCategory(ByVal sCategory As String)
	Sub PopulateKey0()

	''' <summary>
	''' Key 1 is composite, with parent first and category second, so ordering along it groups
	''' categories under each parent.
	''' </summary>
	Sub SearchByKey1(ByVal sParent As String, ByVal sCategory As String)
	Sub SearchByParentCategory(ByVal sParent As String, ByVal sCategory As String)
	Sub PopulateKey1()

	''' <summary>
	''' Every Find takes an optional LockType that defaults to btrLock.None, so a plain call asks
	''' for no lock. None of them takes a key, so they act on the key and position left by earlier
	''' Search, Populate or Find calls.
	''' </summary>
	Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean
	''' <summary>
	''' Update and Insert take no record argument, so what they write is whatever the object's field
	''' properties currently hold.
	''' </summary>
	Function Update() As Boolean
	Function Insert() As Boolean
	''' <summary>
	''' The parameter is the concrete MTAPCAT class rather than IMTAPCAT, so any implementer or
	''' caller of this member is bound to that class.
	''' </summary>
	Function InsertFromSimilarTable(Table As MTAPCAT) As Boolean
	Function Zap() As Boolean

End Interface

''' <summary>
''' Field-only view of the same record: it has no Open, key, Find or write members, so code holding
''' just this interface can read and change values but cannot store them.
''' </summary>
Public Interface IMTAPCATRecord
	Property sParent() As String
	Property sCategory() As String
	Property sDescription() As String
	Property sngQtyOut(Year As elvaLixYear, Period As elvaLixPeriod) As Single
	Property sngQtySold(Year As elvaLixYear, Period As elvaLixPeriod) As Single
	Property cSales(Year As elvaLixYear, Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cCost(Year As elvaLixYear, Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cPurch(Year As elvaLixYear, Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cValIn(Year As elvaLixYear, Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cValOut(Year As elvaLixYear, Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property sngYTDQtyIn() As Single
	Property sngYTDQtyOut() As Single
	Property sngYTDQtySold() As Single
	Property cYTDSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cYTDCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cYTDPurch() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cYTDValIn() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cYTDValOut() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property lProducts() As Integer

	''' <summary>
	''' Clone here returns the record interface, keeping copies inside the field-only view.
	''' </summary>
	Function Clone() As IMTAPCATRecord

End Interface

''' <summary>
''' Table contract with an Integer unique id, a code, a cost type id and a per-year/period amount
''' grid.
''' </summary>
Public Interface IMTAPCCST
	Property lUniqueID() As Integer
	Property sCode() As String
	Property sDescription() As String
	Property lCostTypeID() As Integer
	''' <summary>
	''' One Currency amount per elvaLixYear and elvaLixPeriod pair; the same four-decimal OLE
	''' Currency marshalling applies.
	''' </summary>
	Property cAmt(ByVal Year As DalleNex.elvaLixYear, ByVal Period As DalleNex.elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property sUnused() As String

	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTAPCCST
	Function CRC() As Integer

	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer

	Function ReIndex() As Boolean
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional OpenMode As btrOpen = [btrOpen].Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	''' <summary>
	''' Key 0 is the Integer unique id alone.
	''' </summary>
	Sub SearchByKey0(ByVal lUniqueID As Integer)
	Sub SearchByUniqueID(ByVal lUniqueID As Integer)
	Sub PopulateKey0()

	''' <summary>
	''' Key 1 is the code alone.
	''' </summary>
	Sub SearchByKey1(ByVal sCode As String)
	Sub SearchByCode(ByVal sCode As String)
	Sub PopulateKey1()

	''' <summary>
	''' Key 2 is composite, with the cost type id first and the code second, so codes are ordered
	''' within each cost type id.
	''' </summary>
	Sub SearchByKey2(ByVal lCostTypeID As Integer, ByVal sCode As String)
	Sub SearchByCostTypeIDCode(ByVal lCostTypeID As Integer, ByVal sCode As String)
	Sub PopulateKey2()

	Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean
	Function Update() As Boolean
	Function Insert() As Boolean
	''' <summary>
	''' Bound to the concrete MTAPCCST class, as with the other tables.
	''' </summary>
	Function InsertFromSimilarTable(Table As MTAPCCST) As Boolean
	Function Zap() As Boolean

End Interface

''' <summary>
''' The record view carries no cAmt, so code that holds only IMTAPCCSTRecord cannot reach the period
''' amounts.
''' </summary>
Public Interface IMTAPCCSTRecord
	Property lUniqueID() As Integer
	Property sCode() As String
	Property sDescription() As String
	Property lCostTypeID() As Integer
	Property sUnused() As String

	Function Clone() As IMTAPCCSTRecord

End Interface

''' <summary>
''' Same shape as the cost table but without a type id: unique id, code, description and an amount
''' grid, with two keys.
''' </summary>
Public Interface IMTAPCREV
	Property lUniqueID() As Integer
	Property sCode() As String
	Property sDescription() As String
	''' <summary>
	''' Per-year/period Currency amount, indexed like the other grids in this file.
	''' </summary>
	Property cAmt(ByVal Year As DalleNex.elvaLixYear, ByVal Period As DalleNex.elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal

	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTAPCREV
	Function CRC() As Integer

	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer

	Function ReIndex() As Boolean
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional OpenMode As btrOpen = [btrOpen].Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	''' <summary>
	''' Key 0 is the unique id and key 1 the code; neither key is composite.
	''' </summary>
	Sub SearchByKey0(ByVal lUniqueID As Integer)
	Sub SearchByUniqueID(ByVal lUniqueID As Integer)
	Sub PopulateKey0()

	Sub SearchByKey1(ByVal sCode As String)
	Sub SearchByCode(ByVal sCode As String)
	Sub PopulateKey1()

	Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean
	Function Update() As Boolean
	Function Insert() As Boolean
	Function InsertFromSimilarTable(Table As MTAPCREV) As Boolean
	Function Zap() As Boolean

End Interface

''' <summary>
''' The record view holds only the three scalar fields; the cAmt grid is reachable only through
''' IMTAPCREV.
''' </summary>
Public Interface IMTAPCREVRecord
	Property lUniqueID() As Integer
	Property sCode() As String
	Property sDescription() As String

	Function Clone() As IMTAPCREVRecord

End Interface

''' <summary>
''' Table contract with four keys and both scalar and per-period values.
''' </summary>
Public Interface IMTAPCRES
	Property lUniqueID() As Integer
	Property sCode() As String
	Property sName() As String
	Property sUnitOfMeasure() As String
	''' <summary>
	''' cRate is a single Currency value per record, unlike cAmt and sngQty below, which are grids
	''' per year and period.
	''' </summary>
	Property cRate() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property lResourceTypeID() As Integer
	Property lCostCodeID() As Integer
	Property sNotes() As String
	Property cAmt(ByVal Year As DalleNex.elvaLixYear, ByVal Period As DalleNex.elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property sngQty(Year As elvaLixYear, Period As elvaLixPeriod) As Single
	Property sUnused() As String

	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTAPCRES
	Function CRC() As Integer

	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer

	Function ReIndex() As Boolean
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional OpenMode As btrOpen = [btrOpen].Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	Sub SearchByKey0(ByVal lUniqueID As Integer)
	Sub SearchByUniqueID(ByVal lUniqueID As Integer)
	Sub PopulateKey0()

	Sub SearchByKey1(ByVal sCode As String)
	Sub SearchByCode(ByVal sCode As String)
	Sub PopulateKey1()

	''' <summary>
	''' Key 2 is composite, with the resource type id first and then the code.
	''' </summary>
	Sub SearchByKey2(ByVal lResourceTypeID As Integer, ByVal sCode As String)
	Sub SearchByResourceTypeIDCode(ByVal lResourceTypeID As Integer, ByVal sCode As String)
	Sub PopulateKey2()

	''' <summary>
	''' Key 3 is the cost code id alone, so several records can share a key value and Find functions
	''' step among them.
	''' </summary>
	Sub SearchByKey3(ByVal lCostCodeID As Integer)
	Sub SearchByCostCodeID(ByVal lCostCodeID As Integer)
	Sub PopulateKey3()

	Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean
	Function Update() As Boolean
	Function Insert() As Boolean
	Function InsertFromSimilarTable(Table As MTAPCRES) As Boolean
	Function Zap() As Boolean
End Interface

''' <summary>
''' This record view keeps the sngQty grid and the scalar cRate, but not the cAmt grid.
''' </summary>
Public Interface IMTAPCRESRecord
	Property lUniqueID() As Integer
	Property sCode() As String
	Property sName() As String
	Property sUnitOfMeasure() As String
	Property cRate() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property lResourceTypeID() As Integer
	Property lCostCodeID() As Integer
	Property sNotes() As String
	Property sngQty(Year As elvaLixYear, Period As elvaLixPeriod) As Single
	Property sUnused() As String

	Function Clone() As IMTAPCRESRecord
End Interface

''' <summary>
''' Minimal table contract: an Integer id and a description, searchable only through key 0.
''' </summary>
Public Interface IMTAPCRST
	Property lUniqueID() As Integer
	Property sDescription() As String

	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTAPCRST
	Function CRC() As Integer

	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer

	Function ReIndex() As Boolean
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional OpenMode As btrOpen = [btrOpen].Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	Sub SearchByKey0(ByVal lUniqueID As Integer)
	Sub SearchByUniqueID(ByVal lUniqueID As Integer)
	Sub PopulateKey0()

	Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean
	Function Update() As Boolean
	Function Insert() As Boolean
	Function InsertFromSimilarTable(Table As MTAPCRST) As Boolean
	Function Zap() As Boolean

End Interface

''' <summary>
''' Field-only view of the two-field table above.
''' </summary>
Public Interface IMTAPCRSTRecord
	Property lUniqueID() As Integer
	Property sDescription() As String

	Function Clone() As IMTAPCRSTRecord
End Interface

''' <summary>
''' Table contract whose sDefault, sAllowPostings and sAllowDeletion are held as strings, so their
''' meaning depends on the string values the implementation stores.
''' </summary>
Public Interface IMTAPCSTS
	Property lUniqueID() As Integer
	Property sCode() As String
	Property sDescription() As String
	Property sDefault() As String
	Property sAllowPostings() As String
	Property sAllowDeletion() As String
	Property sUnused() As String

	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTAPCSTS
	Function CRC() As Integer

	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer

	Function ReIndex() As Boolean
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional OpenMode As btrOpen = [btrOpen].Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	Sub SearchByKey0(ByVal lUniqueID As Integer)
	Sub SearchByUniqueID(ByVal lUniqueID As Integer)
	Sub PopulateKey0()

	Sub SearchByKey1(ByVal sCode As String)
	Sub SearchByCode(ByVal sCode As String)
	Sub PopulateKey1()

	''' <summary>
	''' Key 2 searches on sDefault alone, which lets a caller find records by that string value
	''' without knowing their id or code.
	''' </summary>
	Sub SearchByKey2(ByVal sDefault As String)
	Sub SearchByDefault(ByVal sDefault As String)
	Sub PopulateKey2()

	Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean
	Function Update() As Boolean
	Function Insert() As Boolean
	Function InsertFromSimilarTable(Table As MTAPCSTS) As Boolean
	Function Zap() As Boolean

End Interface

Public Interface IMTAPCSTSRecord
	Property lUniqueID() As Integer
	Property sCode() As String
	Property sDescription() As String
	Property sDefault() As String
	Property sAllowPostings() As String
	Property sAllowDeletion() As String
	Property sUnused() As String

	Function Clone() As IMTAPCSTSRecord
End Interface

''' <summary>
''' Two-field table contract with only key 0, the same shape as IMTAPCRST.
''' </summary>
Public Interface IMTAPCCCT
	Property lUniqueID() As Integer
	Property sDescription() As String

	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTAPCCCT
	Function CRC() As Integer

	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer

	Function ReIndex() As Boolean
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional OpenMode As btrOpen = [btrOpen].Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	Sub SearchByKey0(ByVal lUniqueID As Integer)
	Sub SearchByUniqueID(ByVal lUniqueID As Integer)
	Sub PopulateKey0()

	Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean
	Function Update() As Boolean
	Function Insert() As Boolean
	Function InsertFromSimilarTable(Table As MTAPCCCT) As Boolean
	Function Zap() As Boolean

End Interface

''' <summary>
''' Field-only view of the two-field table above.
''' </summary>
Public Interface IMTAPCCCTRecord
	Property lUniqueID() As Integer
	Property sDescription() As String

	Function Clone() As IMTAPCCCTRecord
End Interface

''' <summary>
''' Transaction table contract with six keys. Four of them pair an id with dTrxDate, so each id's
''' rows are ordered by that date value.
''' </summary>
Public Interface IMTAPCTRN
	Property lUniqueID() As Integer
	Property lProjectID() As Integer
	Property lCostCodeID() As Integer
	Property lBatchNo() As Integer
	''' <summary>
	''' The date is held as an Integer, so whatever encoding the implementation uses must fit in 32
	''' bits.
	''' </summary>
	Property dTrxDate() As Integer
	Property sTrxSource() As String
	Property sTrxType() As String
	Property sTrxSubType() As String
	Property XXXsReference() As String
	Property sDescription() As String
	Property lResourceID() As Integer
	''' <summary>
	''' Quantity, rate, net amount and VAT amount are independent settable properties. Setting a
	''' quantity of 2.5 and a rate of 10.0000 does not by itself make cNetAmt 25.0000.
	''' </summary>
	Property sngQuantity() As Single
	Property cRate() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property lRevCodeID() As Integer
	Property sTrxRef() As String
	Property sUnused() As String

	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTAPCTRN
	Function CRC() As Integer

	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer

	Function ReIndex() As Boolean
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional OpenMode As btrOpen = [btrOpen].Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	''' <summary>
	''' Key 0 is the unique id alone.
	''' </summary>
	Sub SearchByKey0(ByVal lUniqueID As Integer)
	Sub SearchByUniqueID(ByVal lUniqueID As Integer)
	Sub PopulateKey0()

	''' <summary>
	''' Key 1 is the project id followed by the transaction date.
	''' </summary>
	Sub SearchByKey1(ByVal lProjectID As Integer, ByVal dTrxDate As Integer)
	Sub SearchByProjectIDTrxDate(ByVal lProjectID As Integer, ByVal dTrxDate As Integer)
	Sub PopulateKey1()

	''' <summary>
	''' Key 2 is the batch number alone.
	''' </summary>
	Sub SearchByKey2(ByVal lBatchNo As Integer)
	Sub SearchByBatchNo(ByVal lBatchNo As Integer)
	Sub PopulateKey2()

	''' <summary>
	''' Key 3 is the cost code id followed by the transaction date.
	''' </summary>
	Sub SearchByKey3(ByVal lCostCodeID As Integer, ByVal dTrxDate As Integer)
	Sub SearchByCostCodeIDTrxDate(ByVal lCostCodeID As Integer, ByVal dTrxDate As Integer)
	Sub PopulateKey3()

	''' <summary>
	''' Key 4 is the resource id followed by the transaction date.
	''' </summary>
	Sub SearchByKey4(ByVal lResourceID As Integer, ByVal dTrxDate As Integer)
	Sub SearchByResourceIDTrxDate(ByVal lResourceID As Integer, ByVal dTrxDate As Integer)
	Sub PopulateKey4()

	''' <summary>
	''' Key 5 is the revenue code id followed by the transaction date.
	''' </summary>
	Sub SearchByKey5(ByVal lRevCodeID As Integer, ByVal dTrxDate As Integer)
	Sub SearchByRevCodeIDTrxDate(ByVal lRevCodeID As Integer, ByVal dTrxDate As Integer)
	Sub PopulateKey5()

	Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean
	Function Update() As Boolean
	Function Insert() As Boolean
	''' <summary>
	''' Bound to the concrete MTAPCTRN class rather than the interface.
	''' </summary>
	Function InsertFromSimilarTable(Table As MTAPCTRN) As Boolean
	Function Zap() As Boolean

End Interface

''' <summary>
''' Field-only view holding every transaction field from IMTAPCTRN, without key or file members.
''' </summary>
Public Interface IMTAPCTRNRecord
	Property lUniqueID() As Integer
	Property lProjectID() As Integer
	Property lCostCodeID() As Integer
	Property lBatchNo() As Integer
	Property dTrxDate() As Integer
	Property sTrxSource() As String
	Property sTrxType() As String
	Property sTrxSubType() As String
	Property XXXsReference() As String
	Property sDescription() As String
	Property lResourceID() As Integer
	Property sngQuantity() As Single
	Property cRate() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property lRevCodeID() As Integer
	Property sTrxRef() As String
	Property sUnused() As String

	Function Clone() As IMTAPCTRNRecord
End Interface

''' <summary>
''' Table contract with contact-style string fields, usage counters and a single composite key.
''' </summary>
Public Interface IMTAPDEL
	Property sDCode() As String
	Property sSuppCode() As String
	Property sName() As String
	Property sPostcode() As String
	Property sCountry() As String
	Property sContact() As String
	Property sEmail() As String
	Property stel() As String
	Property sFax() As String
	Property sECCode() As String
	''' <summary>
	''' First and last use are Integer date values, and lTimesUsed is a separate counter. They are
	''' settable on their own, so this contract does not update them together.
	''' </summary>
	Property dFirstUsed() As Integer
	Property dLastUsed() As Integer
	Property lTimesUsed() As Integer
	Property sType() As String
	Property sISDelTerms() As String
	''' <summary>
	''' A Short holds only -32,768 to 32,767, so any mode value must fit that range.
	''' </summary>
	Property iISDelMode() As Short
	Property lUniqueID() As Integer

	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTAPDEL
	Function CRC() As Integer

	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer

	Function ReIndex() As Boolean
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional OpenMode As btrOpen = [btrOpen].Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	''' <summary>
	''' Key 0 is composite in the order sType, sDCode, sSuppCode, so records group first by type,
	''' then by code within the type, then by supplier code.
	''' </summary>
	Sub SearchByKey0(ByVal sType As String, ByVal sDCode As String, ByVal sSuppCode As String)
	Sub SearchByTypeDCodeSuppCode(ByVal sType As String, ByVal sDCode As String, ByVal sSuppCode As String)
	Sub PopulateKey0()

	''' <summary>
	''' As in the other tables, every Find here defaults to no lock and reports success as a
	''' Boolean.
	''' </summary>
	Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean
	Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean
	Function Update() As Boolean
	Function Insert() As Boolean
	Function InsertFromSimilarTable(Table As MTAPDEL) As Boolean
	''' <summary>
	''' Returns a Boolean like the other write operations.
	''' </summary>
	Function Zap() As Boolean

End Interface
