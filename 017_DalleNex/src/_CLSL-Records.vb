' Holds two field-only record interfaces matching IMTASLSP and IMTASLTOP. Each repeats its table's
' properties with the same types and adds a Clone that returns the record type. Neither has open,
' key or navigation members.
Imports System.Runtime.InteropServices

Public Interface IMTASLSPRecord

    Property sCode() As String
    Property sName() As String
    Property sPostcode() As String
    Property sCountry() As String
    Property sTelephone() As String
    Property sMobile() As String
    Property sEmail() As String
    Property sAreaCov() As String
    Property sCountryCov() As String
    Property sCalcRate1SM() As String
    Property sCalcRate2SM() As String
    Property sReserved() As String
    Property sngCommRate1() As Single
    Property sngCommRate2() As Single
    ''' <summary>
    ''' As in IMTASLSP, the per-period figures are indexed by year and period together. A caller
    ''' reading a full year has to loop over periods, while the cYTD properties hold single totals
    ''' with no index.
    ''' </summary>
    Property cQuota(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cSales(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCost(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cMargin(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cComm(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sngCommPercSales(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As Single
    Property sngCommPercMargin(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As Single
    Property cYTDQuota() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cYTDSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cYTDCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cYTDComm() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Function Clone() As IMTASLSPRecord
End Interface
''' <summary>
''' Its five properties mirror IMTASLTOP's, sUnused included, so code written against this record
''' interface can set every field the table interface exposes.
''' </summary>
Public Interface IMTASLTOPRecord

  Property sSLCode() As String
  Property cOSBal() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cYTDSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cLifetimeSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property sUnused() As String
  Function Clone() As IMTASLTOPRecord

End Interface
