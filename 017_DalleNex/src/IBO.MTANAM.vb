' Declares the contract for an object that exposes the fields of one record of a keyed table and
' navigates that table. Scalar properties cover single fields, while repeating fields take an
' Integer index, and the sales, cost and purchase figures take a year and a period. The methods
' group into opening and closing, supplying key values through paired SearchBy methods and
' PopulateKey methods, positioning with the Find functions, and writing with Update, Insert and
' Zap. Navigation and write methods report success as a Boolean, and GetLastError returns an
' Integer. The InteropServices import supplies the MarshalAs attribute used on the money
' properties.
Imports System.Runtime.InteropServices

''' <summary>
''' Repeating fields such as addresses, contacts and flags are Integer-indexed properties, so the
''' implementing class decides how each index maps to storage; this contract fixes no valid range
''' for x.
''' </summary>
Public Interface IMTANAM

    Property sSLCode() As String
    Property sPLCode() As String
    Property sName() As String
    Property sAddr(x As Integer) As String
    Property sSLPostCode() As String
    Property sPLPostCode() As String
    Property sCountry() As String
    Property sWebSite() As String

    Property sSLContact(ByVal x As Integer) As String
    Property sSLSalute(ByVal x As Integer) As String
    Property sSLTel(ByVal x As Integer) As String
    Property sOldSLTelExt(ByVal x As Integer) As String      ' "sSLTelExt(x) moved to screen 1"
    Property sSLFax(ByVal x As Integer) As String
    Property sSLSaluteFlag(ByVal x As Integer) As String
    Property sSLEMail(ByVal x As Integer) As String
    Property sPLContact(ByVal x As Integer) As String
    Property sPLSalute(ByVal x As Integer) As String
    Property sPLTel(ByVal x As Integer) As String
    Property sOldPLTelExt(ByVal x As Integer) As String 'moved to screen 1 from here
    Property sPLFax(ByVal x As Integer) As String
    Property sPLSaluteFlag(ByVal x As Integer) As String
    Property sPLEMail(ByVal x As Integer) As String
    ''' <summary>
    ''' dStDate and the other d-prefixed dates are Integer rather than Date, so any conversion to a
    ''' calendar date happens outside this contract.
    ''' </summary>
    Property dStDate() As Integer
    Property sPayVAT() As String
    Property sGetStmt() As String
    Property sCustType() As String
    Property sDynamicDiscount() As String
    Property sSalesPerson() As String
    Property sSendMail() As String
    ''' <summary>
    ''' MarshalAs Currency makes this Decimal cross a COM or unmanaged boundary as an OLE CURRENCY,
    ''' a 64-bit integer scaled by 10,000, so only four decimal places survive and magnitudes are
    ''' limited to about 922 trillion; for example 12.5 travels as 125000.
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
    ''' The sng discount fields are Single, with roughly seven significant digits, unlike the money
    ''' fields marshaled as Currency.
    ''' </summary>
    Property sngSLLUDiscPerc() As Single
    Property sngSLStdDiscPerc() As Single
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
    ''' Card issue and expiry are split into separate Short month and year values rather than one
    ''' date value.
    ''' </summary>
    Property iCCIssMth() As Short
    Property iCCIssYear() As Short
    Property iCCExpMth() As Short
    Property iCCExpYear() As Short
    Property iCCIssueNo() As Short
    Property sCCType() As String
    Property sCCName() As String
    Property sCCCName() As String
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
    ''' Default account numbers are Integer, while the matching department properties below are
    ''' String; both take an Integer index.
    ''' </summary>
    Property lDefPLExpAcc(ByVal x As Integer) As Integer
    Property lDefSLIncAcc(ByVal x As Integer) As Integer
    Property sDefPLExpDep(ByVal x As Integer) As String
    Property sDefSLIncDep(ByVal x As Integer) As String
    Property sMarketCode() As String

    ''' <summary>
    ''' Indexed by two enums rather than integers, so callers pass named elvaLixYear and
    ''' elvaLixPeriod members. The year-to-date totals below are separate scalar properties, and
    ''' nothing in this contract ties them to these period values.
    ''' </summary>
    Property cSales(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCost(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cPurch(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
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
    ''' <summary>
    ''' These extension properties are declared alongside the sOld variants above, so code written
    ''' against either name still compiles against this interface.
    ''' </summary>
    Property sSLTelExt(ByVal x As Integer) As String
    Property sPLTelExt(ByVal x As Integer) As String
    ''' <summary>
    ''' lUniqueID is the only Integer search field, matched by SearchByKey9 and SearchByUniqueID
    ''' below.
    ''' </summary>
    Property dtLastUpdated() As Double
    Property lUniqueID() As Integer

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    ''' <summary>
    ''' Clone returns the interface type, so a copy can stand wherever IMTANAM is expected, whereas
    ''' InsertFromSimilarTable takes the concrete MTANAM class.
    ''' </summary>
    Function Clone() As IMTANAM
    Function CRC() As Integer

    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer

    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required: FileName defaults to an empty string, OpenMode to btrOpen.Normal
    ''' and TrxID to eTrxIDs.eTrxNone, so callers that pass one path get the default mode with no
    ''' transaction id.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' Keys 0 to 9 are SL code, PL code, SL post code, PL post code, SL category plus SL code,
    ''' sales person plus SL code, market code plus SL code, PL category plus PL code, name, and
    ''' unique ID. Each SearchByKeyN and its named twin take identical parameters, and each key also
    ''' has a parameterless PopulateKeyN.
    ''' </summary>
    Sub SearchByKey0(ByVal sSLCode As String)
    Sub SearchBySLCode(ByVal sSLCode As String)
    Sub PopulateKey0()
    Sub SearchByKey1(ByVal sPLCode As String)
    Sub SearchByPLCode(ByVal sPLCode As String)
    Sub PopulateKey1()
    Sub SearchByKey2(ByVal sSLPostCode As String)
    Sub SearchBySLPostCode(ByVal sSLPostCode As String)
    Sub PopulateKey2()
    Sub SearchByKey3(ByVal sPLPostCode As String)
    Sub SearchByPLPostCode(ByVal sPLPostCode As String)
    Sub PopulateKey3()
    ''' <summary>
    ''' In every two-part key the second parameter is an account code: the SL code for keys 4 to 6
    ''' and the PL code for key 7.
    ''' </summary>
    Sub SearchByKey4(ByVal sSLCat As String, ByVal sSLCode As String)
    Sub SearchBySLCatSLCode(ByVal sSLCat As String, ByVal sSLCode As String)
    Sub PopulateKey4()
    Sub SearchByKey5(ByVal sSalesPerson As String, ByVal sSLCode As String)
    Sub SearchBySalesPersonSLCode(ByVal sSalesPerson As String, ByVal sSLCode As String)
    Sub PopulateKey5()
    Sub SearchByKey6(ByVal sMarketCode As String, ByVal sSLCode As String)
    Sub SearchByMarketCodeSLCode(ByVal sMarketCode As String, ByVal sSLCode As String)
    Sub PopulateKey6()
    Sub SearchByKey7(ByVal sPLCat As String, ByVal sPLCode As String)
    Sub SearchByPLCatPLCode(ByVal sPLCat As String, ByVal sPLCode As String)
    Sub PopulateKey7()
    Sub SearchByKey8(ByVal sName As String)
    Sub SearchByName(ByVal sName As String)
    Sub PopulateKey8()
    Sub SearchByKey9(ByVal lUniqueID As Integer)
    Sub SearchByUniqueID(ByVal lUniqueID As Integer)
    Sub PopulateKey9()
    ''' <summary>
    ''' Every Find function takes an optional btrLock that defaults to btrLock.None, so a caller
    ''' that intends to update the record found must pass a lock type explicitly.
    ''' </summary>
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    ''' <summary>
    ''' Update, Insert and Zap take no parameters and return only a Boolean, so the record they act
    ''' on comes from state already held by the implementing object.
    ''' </summary>
    Function Update() As Boolean
    Function Insert() As Boolean
    Function InsertFromSimilarTable(ByVal Table As MTANAM) As Boolean
    Function Zap() As Boolean

End Interface
