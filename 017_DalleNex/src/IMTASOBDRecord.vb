' Gives a field-only view of the same line record as IMTASOBD: the same properties with the same
' types, and a Clone that returns this record interface. It has no open, key or navigation
' members, so a record can be held and passed around without an open table.
Imports System.Runtime.InteropServices

Public Interface IMTASOBDRecord

    Property lSONum() As Integer
    Property iLine() As Short
    Property sPCode() As String
    Property sComplete() As String
    Property sInvYN() As String
    Property sngQty() As Single
    Property sngBOQty() As Single
    Property sngShipQty() As Single
    Property sngInvdQty() As Single
    Property cUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cUnitCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sngDiscPer() As Single
    Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property iOrdVATRate() As Short
    Property iDefVATRate() As Short
    Property cNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sDesc() As String
    Property cCostAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sngGrWeight() As Single
    Property lIntraKey() As Integer
    Property sISCommCode() As String
    Property sBinNum() As String
    Property sCommission() As String
    Property sType() As String
    Property sANACode() As String
    Property sGSType() As String
    Property sIsRetailOrder() As String
    Property iInvVATRate() As Short
    Property cVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cRetailUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Function Clone() As IMTASOBDRecord
  ''' <summary>
  ''' sIsRCSLItem follows Clone here too, matching its place in IMTASOBD.
  ''' </summary>
  Property sIsRCSLItem() As String

End Interface
