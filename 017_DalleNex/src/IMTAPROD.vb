' Declares one table whose rows hold a product's codes, costs, prices, stock quantities and
' accounts, along with movement figures for each year and period. It also declares the members
' that open the table, choose among its nine keys, move through rows and write them. The Find
' members take only a lock type, so the key and search values must already sit on the object from
' a SearchBy or PopulateKey call. Open needs only a data path, since every other argument has a
' default. Option Strict Off permits late binding and implicit narrowing in this file.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Public Interface IMTAPROD

  Property sCategory() As String
  Property sCode() As String
  Property sType() As String
  Property sDesc() As String
  Property sDiscontinued() As String
  Property iLastLead() As Short
  Property iAvgLead() As Short
  Property iTimeAvgCalc() As Short
  Property iVATRate() As Short
  Property sGS() As String
  Property sSerialNo() As String
  ''' <summary>
  ''' Money fields are Decimal marshalled as COM Currency, a 64-bit integer scaled by 10,000. A
  ''' value with a fifth decimal place, such as 1.00005, cannot cross interop unchanged.
  ''' </summary>
  Property cStdCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cAvgCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cLastCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cRetailPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal
  ''' <summary>
  ''' sngStdDiscPerc, cQtyPrice and sngQtyBreak each take an Integer index whose valid range is set
  ''' by the implementation, not by this interface.
  ''' </summary>
  Property sngStdDiscPerc(ByVal x As Integer) As Single
  Property cQtyPrice(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property sngQtyBreak(ByVal x As Integer) As Single
  ''' <summary>
  ''' Quantities are Single, which holds about seven significant digits. For example, 123,456,789 is
  ''' stored as 123,456,792, so large totals lose precision.
  ''' </summary>
  Property sngQtyInStock() As Single
  Property sngQtyOnSO() As Single
  Property sngQtyOnPO() As Single
  Property sngQtyOnBO() As Single
  Property sngQtyAvail() As Single
  Property sngQtyOnDisplay() As Single
  Property sngQtyInQuarantine() As Single
  ''' <summary>
  ''' The d-prefixed members are Integer rather than Date, leaving callers to convert to and from
  ''' the implementation's encoding.
  ''' </summary>
  Property dLastSale() As Integer
  Property dLastReceipt() As Integer
  Property dLastPurch() As Integer
  Property lLastPONum() As Integer
  Property dExpires() As Integer
  Property sBinNo() As String
  Property sSuppCode() As String
  Property sSuppProdCode() As String
  Property sSuppProdDesc() As String
  Property sngSuppMinOrdQty() As Single
  Property sAlternateProductCode() As String
  Property sUnitType() As String
  Property sUnitWeightDesc() As String
  Property sngUnitQty() As Single
  Property sngUnitWeight() As Single
  Property sISCommCode() As String
  Property sngISSuppUnits() As Single
  Property sngReOrdLvl() As Single
  Property sngReOrdQty() As Single
  Property sANACode() As String
  Property lSalesAcc(ByVal x As Integer) As Integer
  ''' <summary>
  ''' Each value is a Short, a whole number from -32,768 to 32,767, so a figure such as 33.5 cannot
  ''' be held.
  ''' </summary>
  Property iSalesAccPerc(ByVal x As Integer) As Short
  Property sFreeSpace1() As String
  Property lCostAcc() As Integer
  Property lStockAcc() As Integer
  Property sSalesDep(ByVal x As Integer) As String
  Property sCostDep() As String
  Property sStockDep() As String
  Property sOrigin() As String
  Property sCommission() As String
  Property sIsRCSLItem() As String
  Property dLstStTakeDate() As Integer
  Property sLstStTakeBy() As String
  Property sIncSSDReport() As String
  ''' <summary>
  ''' These eight members take an elvaLixYear and an elvaLixPeriod, giving each record a grid of
  ''' figures per year and period.
  ''' </summary>
  Property sngQtyIn(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As Single
  Property sngQtyOut(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As Single
  Property sngQtySold(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As Single
  Property cSales(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cCost(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cPurch(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cValIn(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cValOut(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
  ''' <summary>
  ''' The YTD members take no index. Nothing declared here ties them to the per-period grid above,
  ''' so any agreement between the two rests on the code that sets them.
  ''' </summary>
  Property sngYTDQtyIn() As Single
  Property sngYTDQtyOut() As Single
  Property sngYTDQtySold() As Single
  Property cYTDSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cYTDCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cYTDPurch() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cYTDValIn() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cYTDValOut() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property sImagePath() As String
  Property sUNSPSCNumber() As String
  Property lVarNoteId() As Integer
  Property lUniqueID() As Integer

  Function RecordLengthIsValid() As Boolean
  Function GetLastError() As Integer

  Function Clone() As IMTAPROD

  Function CRC() As Integer

  ''' <summary>
  ''' These three can only be read; no member of this interface sets them directly.
  ''' </summary>
  ReadOnly Property TableName() As String
  ReadOnly Property Count() As Integer
  ReadOnly Property Length() As Integer

  Function ReIndex() As Boolean

  Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
  Function Close() As Boolean

  'Key 0 - sCategory
  Sub SearchByKey0(ByVal sCategory As String)
  Sub SearchByCategory(ByVal sCategory As String)
  Sub PopulateKey0()

  'Key 1 - sCode
  Sub SearchByKey1(ByVal sCode As String)
  Sub SearchByCode(ByVal sCode As String)
  Sub PopulateKey1()

  'Key 2 - sCategory + sCode
  Sub SearchByKey2(ByVal sCategory As String, ByVal sCode As String)
  Sub SearchByCategoryCode(ByVal sCategory As String, ByVal sCode As String)
  Sub PopulateKey2()

  'Key 3 - sDesc
  Sub SearchByKey3(ByVal sDesc As String)
  Sub SearchByDesc(ByVal sDesc As String)
  Sub PopulateKey3()

  'Key 4 - sBinNo
  Sub SearchByKey4(ByVal sBinNo As String)
  Sub SearchByBinNo(ByVal sBinNo As String)
  Sub PopulateKey4()

  'Key 5 - sANACode
  Sub SearchByKey5(ByVal sANACode As String)
  Sub SearchByANACode(ByVal sANACode As String)
  Sub PopulateKey5()

  'Key 6 - sType + sCode
  Sub SearchByKey6(ByVal sType As String, ByVal sCode As String)
  Sub SearchByTypeCode(ByVal sType As String, ByVal sCode As String)
  Sub PopulateKey6()

  'Key 7 - lUniqueID
  Sub SearchByKey7(ByVal lUniqueID As Integer)
  Sub SearchByUniqueID(ByVal lUniqueID As Integer)
  Sub PopulateKey7()

  'Key 8 - sSuppCode + sCode
  Sub SearchByKey8(ByVal sSuppCode As String, ByVal sCode As String)
  Sub SearchBySuppCodeCode(ByVal sSuppCode As String, ByVal sCode As String)
  Sub PopulateKey8()

  Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
  Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
  Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
  Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
  Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
  Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
  Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
  Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

  ''' <summary>
  ''' Update, Insert, Zap, ReIndex and the Find members return only a Boolean, which says nothing
  ''' about why a call returned False.
  ''' </summary>
  Function Update() As Boolean
  Function Insert() As Boolean
  ''' <summary>
  ''' Takes the concrete DalleNex.MTAPROD class, not IMTAPROD, so another implementation of this
  ''' interface cannot be passed.
  ''' </summary>
  Function InsertFromSimilarTable(ByVal Table As DalleNex.MTAPROD) As Boolean
  Function Zap() As Boolean

End Interface
