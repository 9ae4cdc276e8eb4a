' Declares the same field properties as IMTAPROD, in the same order, without any table members. A
' record's values are therefore reachable through a type that has no Open, Find or write members.
' Clone is typed to this interface. Option Strict On rejects implicit narrowing conversions and
' late binding here.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

Public Interface IMTAPRODRecord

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
  ''' These Decimal values are marshalled as COM Currency when crossing interop, which keeps four
  ''' decimal places, so 0.12345 cannot pass through exactly.
  ''' </summary>
  Property cStdCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cAvgCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cLastCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cRetailPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal
  ''' <summary>
  ''' Indexed by Integer; the allowed indexes are fixed by the implementing class, not declared
  ''' here.
  ''' </summary>
  Property sngStdDiscPerc(ByVal x As Integer) As Single
  Property cQtyPrice(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property sngQtyBreak(ByVal x As Integer) As Single
  ''' <summary>
  ''' Single quantities keep about seven significant digits, so 123,456,789 units would read back as
  ''' 123,456,792.
  ''' </summary>
  Property sngQtyInStock() As Single
  Property sngQtyOnSO() As Single
  Property sngQtyOnPO() As Single
  Property sngQtyOnBO() As Single
  Property sngQtyAvail() As Single
  Property sngQtyOnDisplay() As Single
  Property sngQtyInQuarantine() As Single
  ''' <summary>
  ''' Integer, not Date: any conversion to a calendar date is left to callers.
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
  ''' A Short per index, so only whole numbers fit, and 12.5 cannot be stored.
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
  ''' Two-dimensional by elvaLixYear and elvaLixPeriod, whereas the YTD members below take no index
  ''' at all.
  ''' </summary>
  Property sngQtyIn(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As Single
  Property sngQtyOut(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As Single
  Property sngQtySold(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As Single
  Property cSales(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cCost(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cPurch(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cValIn(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cValOut(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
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
  ''' <summary>
  ''' lUniqueID is the field behind IMTAPROD's only numeric key, key 7.
  ''' </summary>
  Property lUniqueID() As Integer

  ''' <summary>
  ''' Returns IMTAPRODRecord, so the copy is reached through this interface rather than through
  ''' IMTAPROD.
  ''' </summary>
  Function Clone() As IMTAPRODRecord

End Interface
