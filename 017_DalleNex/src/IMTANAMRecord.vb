' Declares the fields of one name record, with Clone as its only method. Single values are plain
' properties. Values held several times per record take an Integer index. Period amounts take an
' elvaLixYear and elvaLixPeriod pair. Unlike the table interfaces beside it, it has no open,
' search or update members, so reading and writing storage falls to other types.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Public Interface IMTANAMRecord

    Property sSLCode() As String
    Property sPLCode() As String
    Property sName() As String
    Property sSLPostCode() As String
    Property sPLPostCode() As String
    Property sCountry() As String
    Property sWebSite() As String
    ''' <summary>
    ''' Each sales-side contact property from sSLContact to sSLEMail takes one Integer index. The
    ''' interface sets no bound on x, so the valid range and what happens outside it are up to the
    ''' implementing class.
    ''' </summary>
    Property sSLContact(ByVal x As Integer) As String
    Property sSLSalute(ByVal x As Integer) As String
    Property sSLTel(ByVal x As Integer) As String
    Property sOldSLTelExt(ByVal x As Integer) As String
    Property sSLFax(ByVal x As Integer) As String
    Property sSLSaluteFlag(ByVal x As Integer) As String
    Property sSLEMail(ByVal x As Integer) As String
    ''' <summary>
    ''' The purchase-side contact properties repeat the sales-side shape, also with one unbounded
    ''' Integer index each.
    ''' </summary>
    Property sPLContact(ByVal x As Integer) As String
    Property sPLSalute(ByVal x As Integer) As String
    Property sPLTel(ByVal x As Integer) As String
    Property sOldPLTelExt(ByVal x As Integer) As String
    Property sPLFax(ByVal x As Integer) As String
    Property sPLSaluteFlag(ByVal x As Integer) As String
    Property sPLEMail(ByVal x As Integer) As String
    ''' <summary>
    ''' dStDate is an Integer, as is every other d-prefixed property in this interface, so no
    ''' Date-typed view of these values is offered here.
    ''' </summary>
    Property dStDate() As Integer
    Property sPayVAT() As String
    Property sGetStmt() As String
    Property sCustType() As String
    Property sDynamicDiscount() As String
    Property sSalesPerson() As String
    Property sSendMail() As String
    ''' <summary>
    ''' MarshalAs Currency sends this Decimal across COM as a CURRENCY: a 64-bit integer count of
    ''' ten-thousandths. For example, 12.3456 travels as 123456, and digits beyond the fourth
    ''' decimal place do not survive.
    ''' </summary>
    Property cSLCrLimit() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property dSLOldInvDate() As Integer
    Property cSLOldInvAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property dSLOldBatDate() As Integer
    Property cSLSOrdAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property dSLLastSale() As Integer
    Property dSLLastPmt() As Integer
    Property lSLAvgPmtDays() As Integer
    Property lSLAvgPmtCalcd() As Integer
    ''' <summary>
    ''' Single holds about seven significant digits. A percentage such as 2.5 is exact, but 0.1 is
    ''' stored only approximately, which matters if values are compared for equality.
    ''' </summary>
    Property sngSLLUDiscPerc() As Single
    Property sngSLStdDiscPerc() As Single
    ''' <summary>
    ''' Short is 16-bit, so day counts here are limited to -32768 through 32767.
    ''' </summary>
    Property iSLLUDiscDays() As Short
    Property iSLStdDiscDays() As Short
    Property cPLCrLimit() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property dPLOldInvDate() As Integer
    Property cPLOldInvAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property dPLOldBatDate() As Integer
    Property cPLPOrdAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property dPLLastPurch() As Integer
    Property dPLLastPmt() As Integer
    Property lPLAvgPmtCalcd() As Integer
    Property lPLAvgPmtDays() As Integer
    Property sngPLLUDiscPerc() As Single
    Property sngPLStdDiscPerc() As Single
    Property iPLLUDiscDays() As Short
    Property iPLStdDiscDays() As Short
    Property dStopDate() As Integer
    Property sStopWho() As String
    Property sOnStop() As String
    Property iStopDays() As Short
    Property sUseEPmt() As String
    Property sBACSRef() As String
    Property sBACSBeneficiary() As String
    Property sBACSBankName() As String
    Property sBACSSortCode() As String
    Property sBACSBankAcct() As String
    Property sBACSBuildSoc() As String
    Property sCCNum() As String
    ''' <summary>
    ''' Card issue and expiry months and years are separate Short values. Nothing in the interface
    ''' ties a month to 1 through 12 or a year to any width.
    ''' </summary>
    Property iCCIssMth() As Short
    Property iCCIssYear() As Short
    Property iCCExpMth() As Short
    Property iCCExpYear() As Short
    Property iCCIssueNo() As Short
    Property sCCType() As String
    Property sCCName() As String
    Property sCCCName() As String
    ''' <summary>
    ''' The card address is indexed by an unbounded Integer, like the contact properties, rather
    ''' than being one string.
    ''' </summary>
    Property sCCAddr(ByVal x As Integer) As String
    Property sCCPostCode() As String
    Property sCCCountry() As String
    Property sDUNSNumber() As String
    Property iPLDefLeadTime() As Short
    Property iSLDefDaysToPay() As Short
    Property iPLDefDaysToPay() As Short
    Property lSLVarNoteId() As Integer
    Property lPLVarNoteId() As Integer
    Property sSepaIbanGenerated() As String
    Property sFlag(ByVal x As Integer) As String
    Property sSLIsCashOnlyAcct() As String
    Property sPLIsCashOnlyAcct() As String
    Property sIsVATRegd() As String
    Property sIsCIS() As String
    Property sSLAvgPmtDaysReset() As String
    Property sPLAvgPmtDaysReset() As String
    Property sEECCntryCode() As String
    Property sVATNum() As String
    Property sSLCat() As String
    Property sPLCat() As String
    ''' <summary>
    ''' lDefPLExpAcc and sDefPLExpDep both take an Integer index, as do lDefSLIncAcc and
    ''' sDefSLIncDep, so an account and a department can be read for the same x.
    ''' </summary>
    Property lDefPLExpAcc(ByVal x As Integer) As Integer
    Property lDefSLIncAcc(ByVal x As Integer) As Integer
    Property sDefPLExpDep(ByVal x As Integer) As String
    Property sDefSLIncDep(ByVal x As Integer) As String
    Property sMarketCode() As String
    ''' <summary>
    ''' Indexed by the elvaLixYear and elvaLixPeriod enums, so each year and period pair
    ''' has its own amount.
    ''' </summary>
    Property cSales(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' cCost takes the same year and period pair as cSales, so both can be read for one pair and
    ''' set side by side.
    ''' </summary>
    Property cCost(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' cPurch uses the same year and period indexing as cSales and cCost.
    ''' </summary>
    Property cPurch(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' The year-to-date totals are separate properties. Nothing in the interface derives them from,
    ''' or keeps them equal to, a sum of the per-period amounts.
    ''' </summary>
    Property cSLYtdSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cSLYtdCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cPLYtdPurch() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sLastUsedCurrency() As String
    Property sLastProtxTrxId() As String
    Property sLastProtxTrxCardNo() As String
    Property sBACSBIC() As String
    Property sBACSIBAN() As String
    Property sAgedDebtFollowUpReqd() As String
    Property sAgedDebtFollowUpType() As String
    Property sAgedDebtFollowUpRef() As String
    Property dAgedDebtFollowUpDate() As Integer
    Property sAgedDebtDoNotContact() As String
    Property sInactiveSL() As String
    Property sInactivePL() As String
    Property sChargeODueInterest() As String
    Property iCreditTerms() As Short
    Property sSLDefaultDelCode() As String
    Property sSuppRefForUs() As String
    Property iSLDefPmtMethod() As Short
    Property iPLDefPmtMethod() As Short
    Property sSLMobileNo(ByVal x As Integer) As String
    Property sPLMobileNo(ByVal x As Integer) As String
    Property sSLSkypeName(ByVal x As Integer) As String
    Property sPLSkypeName(ByVal x As Integer) As String
    Property sSLTelExt(ByVal x As Integer) As String
    Property sPLTelExt(ByVal x As Integer) As String
    ''' <summary>
    ''' dtLastUpdated is a Double, not a Date, unlike the Integer d-prefixed fields above.
    ''' </summary>
    Property dtLastUpdated() As Double
    Property lUniqueID() As Integer

    ''' <summary>
    ''' Clone returns the interface type, so callers can copy a record without naming the
    ''' implementing class.
    ''' </summary>
    Function Clone() As IMTANAMRecord

End Interface
