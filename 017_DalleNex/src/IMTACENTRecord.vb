' Declares one record as a flat set of read-write properties plus a Clone that returns another
' object of the same interface. Unlike the table interface beside it, it has no Open, Find or
' Update, so reading from and writing to storage happens elsewhere. Values are plain scalars:
' String, Short, Integer, Single, and Decimal marshaled as OLE Currency. Several properties take
' an index, either an Integer x or a pair of enum values for Year and Period, and the interface
' fixes no bounds for either. Any limit on string length, allowed values or index range is left to
' the implementing class.
Imports System.Runtime.InteropServices
''' <summary>
''' Implementers must supply both a Get and a Set for every member, because none is declared
''' ReadOnly or WriteOnly. The Imports above is what lets the Currency members use MarshalAs without
''' qualifying it.
''' </summary>
Public Interface IMTACENTRecord
	''' <summary>
	''' String properties declare no length, so nothing at this level rejects a long or empty value.
	''' Any trimming, padding or refusal belongs to the implementing class.
	''' </summary>
	Property sName() As String
	Property sPostcode() As String
	Property sCountry() As String
	Property sTelNo() As String
	Property sFax() As String
	Property sEmail() As String
	Property sWWW() As String
	Property sECCntry() As String
	Property sCoVatNum() As String
	Property sPeriod13() As String
	Property sOneDept() As String
	Property sDefDept() As String
	''' <summary>
	''' Short is 16-bit, from -32,768 to 32,767. Handing this property an Integer of 40,000 through
	''' an implicit conversion raises an OverflowException before the setter runs.
	''' </summary>
	Property iLockDelay() As Short
	Property sECCompany() As String
	Property sAgeDayMonth() As String
	''' <summary>
	''' Indexed by an Integer whose valid range the interface doesn't state, and iPLAged below has
	''' the same shape. Whatever happens with an index outside the implementation's range is decided
	''' there, not here.
	''' </summary>
	Property iSLAged(ByVal x As Integer) As Short
	Property iPLAged(ByVal x As Integer) As Short
	''' <summary>
	''' Like the other d-prefixed members, this is a 32-bit Integer rather than a Date, so the
	''' interface itself fixes no encoding for the number it holds.
	''' </summary>
	Property dFiscalEnd() As Integer
	''' <summary>
	''' This property and the next five take the same Year and Period pair, so one pair picks a
	''' matching entry in each. Both parameters are enums, and a VB enum accepts any value of its
	''' underlying type when cast. A number outside the declared members therefore still reaches the
	''' implementation, which alone decides what to do with it.
	''' </summary>
	Property dFinPerSt(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As Integer
	Property dFinPerEd(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As Integer
	''' <summary>
	''' The four Closed properties here are typed String rather than Boolean, so which values they
	''' may hold is settled by the implementation and its callers, not by the interface.
	''' </summary>
	Property sNLClosed(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As String
	Property sSLClosed(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As String
	Property sPLClosed(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As String
	Property sCBClosed(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As String
	Property dNLDate() As Integer
	Property dSLDate() As Integer
	Property dPLDate() As Integer
	''' <summary>
	''' The block of Integer members that starts here carries no range or cross-check at this level.
	''' Nothing in the interface stops two of them from holding the same number.
	''' </summary>
	Property lSLAcct() As Integer
	Property lPLAcct() As Integer
	Property lUnusedAcct() As Integer
	Property lSuspenseAcct() As Integer
	Property lRetEarnAcct() As Integer
	Property lProfitBFAcct() As Integer
	Property lDiscGivenSLAcct() As Integer
	Property lDiscTakenPLAcct() As Integer
	Property lStockAdjAcct() As Integer
	Property lSalesAcct() As Integer
	Property lCOGSAcct() As Integer
	Property lStockAcct() As Integer
	Property lWriteOffAcct() As Integer
	Property lBankInterestRecAcct() As Integer
	Property lBankInterestPayAcct() As Integer
	Property lBankChargesPayAcct() As Integer
	Property lBankChqBookDutyAcct() As Integer
	Property lPLInvSuspense() As Integer
	Property lODueInterestAcct() As Integer
	Property lProtxCreditCardCommissionsAcct() As Integer
	Property lProtxDebitCardChargesAcct() As Integer
	Property lOpenBalAcct() As Integer
	Property lLastBackupBatchNo() As Integer
	''' <summary>
	''' Integer-indexed like lPLDiscSplit below, the same shape as iSLAged and iPLAged, but holding
	''' 32-bit values instead of 16-bit ones.
	''' </summary>
	Property lSLDiscSplit(ByVal x As Integer) As Integer
	Property lPLDiscSplit(ByVal x As Integer) As Integer
	Property lNextBatch() As Integer
	Property lNextSLInvNum() As Integer
	Property lNextSLDispNum() As Integer
	Property lNextSONum() As Integer
	Property lNextPONum() As Integer
	Property lNextRecTrxID() As Integer
	Property lNextTrad() As Integer
	Property lNextGMV() As Integer
	Property lQuickJnlCount() As Integer
	Property lLastUpgradeBatch() As Integer
	Property iDefVATLow() As Short
	Property iDefVATRCSLLow() As Short
	Property dLastBatchDate() As Integer
	Property lAccountantID() As Integer
	Property iProtxHoldingBankAcctIndex() As Short
	Property iDefVATRCSLStd() As Short
	Property iDefVATStd() As Short
	Property iDefVATZero() As Short
	Property iDefVATExempt() As Short
	Property iDefVATOScope() As Short
	''' <summary>
	''' Single is a 32-bit float with about seven significant digits, so a value such as 0.1 is held
	''' as roughly 0.100000001. Exact equality tests on it can therefore fail.
	''' </summary>
	Property sngVATTol() As Single
	''' <summary>
	''' Settings such as this one are Strings rather than Booleans throughout the list, so the
	''' interface puts no limit on their content. Which values are meaningful is decided outside it.
	''' </summary>
	Property sUseVAT() As String
	Property sLastAudWho() As String
	Property dLastAudDate() As Integer
	Property lLstAudBegAcct() As Integer
	Property lLstAudEndAcct() As Integer
	Property lLstAudBegBatch() As Integer
	Property lLstAudEndBatch() As Integer
	Property sInvPostStockCost() As String
	Property sShowMargin() As String
	Property sCWO() As String
	Property sCashAcc() As String
	Property sShowVAT() As String
	Property sLineVAT() As String
	Property sChqTextType() As String
	Property sUseChqWriter() As String
	Property sNLMode() As String
	Property sSLMode() As String
	Property sPLMode() As String
	Property sCBMode() As String
	Property sCostType() As String
	Property sNegBackAlt() As String
	Property sIrishSDisc() As String
	Property sDefSlsp() As String
	Property sConsolidated() As String
	Property sPrtNow() As String
	Property sMRP() As String
	Property sSOForceMarketCode() As String
	Property sSetNLDate() As String
	Property sSetSLDate() As String
	Property sSetPLDate() As String
	Property sShowCueCards() As String
	Property sEnterMovesBetweenFields() As String
	Property sWarnOnSave() As String
	Property sWarnOnEdit() As String
	Property sWarnOnDelete() As String
	Property sShow2DecInSummary() As String
	Property sQuickReports() As String
	Property sUserWelcomed() As String
	Property sUseIR35() As String
	Property sDispLists() As String
	Property sAutoRefresh() As String
	Property sDisplayToolBar() As String
	Property sEnableSysEvents() As String
	Property sShowFullDblEntryInDrillDown() As String
	Property sCentury() As String
	Property sDateStyle() As String
	Property sDelim() As String
	Property sFinYearType() As String
	Property sPrintHeadType() As String
	Property sIsSampleData() As String
	Property sUsePlus4Tab() As String
	Property sEnableSounds() As String
	Property sAllowExportToDataFolder() As String
	Property sAutoAllocInvPmt() As String
	Property sIrishBaseCurrency() As String
	Property sIrishShowAltCurrency() As String
	Property sAutoDeleteOrdersOnPosting() As String
	Property sStartFullScreen() As String
	Property sSOAnaProdCode() As String
	Property sPOAnaProdCode() As String
	Property sAutoFixTB() As String
	Property sUseGMV() As String
	Property sBOCost() As String
	Property sXMLOrders() As String
	Property sSendXMLasHTML() As String
	Property sDiscExt() As String
	Property sShowDiscProd() As String
	Property iSONumCopies() As Short
	Property iPONumCopies() As Short
	''' <summary>
	''' Indexed String in which the Integer x selects one of several entries. The interface does not
	''' fix how many entries there are.
	''' </summary>
	Property sPriceName(ByVal x As Integer) As String
	Property iPriceDecPlaces() As Short
	Property sInvDefaultType() As String
	Property sInvAllowDisc() As String
	Property sInvAutoPost() As String
	Property sInvPrtBoxes() As String
	Property sInvPrtCWOInfo() As String
	Property sInvPrtServItemCodes() As String
	Property sInvPrtServVATRates() As String
	Property sInvPrtGoodsItemCodes() As String
	Property iInvPrtLinesPerPage() As Short
	Property sInvPrtGoodsVATRates() As String
	Property sCurrLocalSymbol() As String
	Property sCurrEuroSymbol() As String
	Property sCurrShowSOOrders() As String
	Property sCurrShowSLStmt() As String
	Property sCurrShowPLRemit() As String
	Property iStmtBBFDays() As Short
	Property sStmtAgeType() As String
	Property sStmtAgeMonthIdent() As String
	Property sStmtIncZBalTrx() As String
	Property sStmtIncCustPmts() As String
	Property sStmtIncCRBal() As String
	Property sStmtExcLowBal() As String
	Property sStmtShowAsBBF() As String
	Property sStmtReserved() As String
	''' <summary>
	''' MarshalAs Currency makes this Decimal travel across COM as an OLE CURRENCY, a 64-bit integer
	''' scaled by 10,000. For example, 12.3456 is sent as 123456, a fifth decimal place cannot be
	''' kept, and values beyond about ±922 trillion overflow.
	''' </summary>
	Property cStmtLowBalAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	''' <summary>
	''' Another Integer-indexed Short. Like every indexed member here, it has no count property
	''' alongside, so the valid indexes are not discoverable through this interface.
	''' </summary>
	Property iStmtAgeDays(ByVal x As Integer) As Short
	Property sBankRecGroupRec() As String
	Property sBankRecGroupPmt() As String
	Property sBankRecAutoSort() As String
	Property sUnused(ByVal x As Integer) As String

	Property sAssemblyCost() As String
	Property iUnused(ByVal x As Integer) As Short
	Property sngIR35AllowPerc() As Single
	Property iVATReporting() As Short
	Property iODStop() As Short
	Property lRptRefresh() As Integer
	Property i625Defaults(ByVal x As Integer) As Short
	Property iNumUsers() As Short
	Property lSerial() As Integer
	Property sHashNumx() As String
	Property dExpires() As Integer
	''' <summary>
	''' Same Currency marshaling as cStmtLowBalAmt, so at most four decimal places. cODueMinOSBal,
	''' cRCSLDeminimisLimit and cVATFlatRateAssetThreshold further down follow the same rule.
	''' </summary>
	Property cCurTurnOver() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property sUnlocking() As String
	Property sLiName() As String
	Property sMultiBooks() As String
	Property sLevel() As String
	Property sGUID() As String
	Property sClientID() As String
	Property iCountryCode() As Short
	Property sProgVer() As String
	Property sDataVer() As String
	Property dLastBackup() As Integer
	Property lCompID() As Integer
	Property dLastConsol() As Integer
	Property lLastConvBatch() As Integer
	Property lLastEuroConvBatch() As Integer
	Property lLastEuroConvSONum() As Integer
	Property lLastEuroConvPONum() As Integer
	Property sConsolRePost() As String
	Property sConvertedFrom() As String
	Property sBackUpHDAuto() As String
	Property sBackUpHDPath() As String
	Property sBackUpHDPrompt() As String
	Property sBackUpHDCompress() As String
	Property sBackUpFDAuto() As String
	Property sFixECVatRet() As String
	Property sCheckBlankAddress() As String
	Property iBackUpFDDays() As Short
	Property sBackUpFDDrive() As String
	Property sBackUpFDCompress() As String
	Property iFirstDayOfWeek() As Short
	Property iRemPrtLinesPerPage() As Short
	Property sShowDRANOVANForms() As String
	Property sShowSageForms() As String
	Property sShowIntrastat() As String
	Property sEuroFieldsSet() As String
	Property sDefInvContact() As String
	Property sSLAgeType() As String
	Property sPLAgeType() As String
	Property sUseOldRecon() As String
	Property lNextNoteID() As Integer
	Property lNextCallID() As Integer
	Property sInvPaperType() As String
	Property sStmtPaperType() As String
	Property sPOPrtNow() As String
	Property sOverallDisc() As String
	Property sEnableProjectCosting() As String
	Property sMultiDisc() As String
	Property sODueOperationMode() As String
	Property sODuePrintNoticeOn() As String
	Property cODueMinOSBal() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property iODueDefTerms() As Short
	Property sODueNoticeText() As String
	Property sngMinMargPerc() As Single
	Property sOpBalDef() As String
	Property sPOCostingType() As String
	Property sReptDefNoteType() As String
	Property sIntelliRange() As String
	Property sCoRegNum() As String
	Property sPODescPrintMode() As String
	Property sDocEmailAddrQuo() As String
	Property sDocEmailAddrPro() As String
	Property sDocEmailAddrAck() As String
	Property sDocEmailAddrInv() As String
	Property sDocEmailAddrStm() As String
	Property sDocEmailAddrPur() As String
	Property sAutoStockOption() As String
	Property sExplodeAssembly() As String
	Property sFixVatECSLDate() As String
	Property sWarnOnLowMargin() As String
	''' <summary>
	''' Indexed Strings, and sFixedAssetAnalDesc below uses the same Integer index shape. Neither
	''' exposes how many entries exist.
	''' </summary>
	Property sProjAnalDesc(ByVal x As Integer) As String
	Property sEmailDisableResolveName() As String
	Property sPrintCOPYWatermark() As String
	Property sAllowPartialShipTextEdit() As String
	Property sEnableProjectCostingVATSupport() As String
	Property sShowBSDStationery() As String
	Property sAllowInvoicingCompletedPOs() As String
	Property sAllowReceivingCompletedPOs() As String
	Property sPrintFrom611Dest() As String
	Property sRetailGrossPriceName() As String
	Property sRSSFeedURL() As String
	Property sSLRecAutoAlloc() As String
	Property sSLRecDefaultAllocOption() As String
	Property sSLRecOnDblClickOption() As String
	Property sPLPmtAutoAlloc() As String
	Property sPLPmtDefaultAllocOption() As String
	Property sPLPmtOnDblClickOption() As String
	Property sFixedAssetAnalDesc(ByVal x As Integer) As String
	Property sDRANOVANNav() As String
	Property sCISEnabled() As String
	Property sCISCoStatus() As String
	Property sCISUTR() As String
	Property sCISAORefPt1() As String
	Property sCISAORefPt2() As String
	Property sCISAORefPt3() As String
	Property sCISAORef() As String
	Property sCISERRefPt1() As String
	Property sCISERRefPt2() As String
	Property sCISERRef() As String
	Property sCISFixUpCent() As String
	Property sCISUnused() As String
	Property lCISNLLiability() As Integer
	Property sCISeSubUserID() As String
	Property sCISeSubPassword() As String
	Property sCISeSubForename() As String
	Property sCISeSubSurname() As String
	Property sCISeSubTelNo() As String
	Property sCISeSubEmail() As String
	Property sMappingOn() As String
	Property sLocateURL() As String
	Property sRouteURL() As String
	Property sEnableRCSL() As String
	Property cRCSLDeminimisLimit() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property sSO611ShowProdDetails() As String
	Property sProtxEnabled() As String
	Property sProtxVendorID() As String
	Property sProtxEmail() As String
	Property sProtxCV2Enabled() As String
	Property sProtxCurrency() As String
	Property seVATUserID() As String
	Property seVATPassword() As String
	Property seVATForename() As String
	Property seVATSurname() As String
	Property seVATTelNo() As String
	Property seVATEmail() As String
	Property seVATBranchNo() As String
	Property seVATPostCode() As String
	Property sBackupWarningEnabled() As String
	Property sBackupAutoDocLib() As String
	Property sUseNewBankAssistant() As String
	Property iBackupWarningDays() As Short
	Property sDUNSNumber() As String
	Property sCISUseChqWriter() As String
	Property sShow052DblEntryAdj() As String
	Property sAddressCompressionMode() As String
	Property sCWODefPmtMethod() As String
	Property seVATECSLApplyStrictValidation() As String
	Property sVATScheme() As String
	Property iVATFlatRateAssets() As Short
	Property iPrimaryBankAccount() As Short
	Property cVATFlatRateAssetThreshold() As <MarshalAs(UnmanagedType.Currency)> Decimal
	''' <summary>
	''' The last indexed member. As with the rest, its Integer index goes straight to the
	''' implementation with no bounds stated.
	''' </summary>
	Property iRTDVATRates(ByVal x As Integer) As Short
	Property sExcelIntegration() As String
	Property sCreditStop() As String
	Property sDisablePacioliLoginOverride() As String
	Property sCustDefValediction() As String
    Property sCustDefPrice() As String
    Property sCustDefStatements() As String
    Property sCustDefDynamicDiscount() As String
    Property sCustDefSendMail() As String
    Property sCustDefInactive() As String
    Property sCustDefVATtype() As String
    Property sCustDefRegistered() As String
    Property sSuppDefValediction() As String
    Property sSuppDefSendMail() As String
    Property sSuppDefInactive() As String
    Property sSuppDefVATtype() As String
    Property sSuppDefRegistered() As String
    Property sSuppDefSubcontractor() As String
    Property sProdDefType() As String
    Property sProdDefGoodsService() As String
    Property sProdDefVATrate() As String
    Property sProdDefDiscontinued() As String
    Property sProdDefCommission() As String
    Property iCollexBank() As Short
	Property sDisplayPmtInstructions() As String
	Property sDisplayOnProformas() As String
	Property sDisplayOnInvoices() As String
	Property sDisplayOnStatements() As String
	Property sEmailDocFormat() As String
	Property sEnableTransactions() As String
	Property sSLRememberNLDist() As String
	Property sPLRememberNLDist() As String
	Property sRecycleBinNotes() As String
	Property sSuppRemittancePaperType() As String
	Property sCustDefAlsoSupp() As String
	Property sCustDefContactType() As String
	Property sSuppDefAlsoCust() As String
	Property sSuppDefContactType() As String
	Property sProdDefIntrastat() As String
	Property sConfigurationRequired() As String
	Property iMultiFormBoxOption() As Short
	Property lTransactionLevel() As Integer
	Property iPrevProdMajorVer() As Short
	Property iPrevProdMinorVer() As Short
	Property dPrevProdUpgraded() As Integer
	Property sCustomerCaption() As String
	Property sCustomerCaptionPlural() As String
	Property sSOPrintCollate() As String
	Property sVATReturnStartWizard() As String
	Property sVATReturnAllowAdjustments() As String
	Property sUseQuickLogin() As String
	Property sEnableDynDisc() As String
	Property sHMRCRegistered() As String
	Property sHMRCsameCIS() As String
	Property sUseBackColour() As String
	Property lBackColour() As Integer
	Property sCustDefCashOnlyAcc() As String
	Property sSuppDefCashOnlyAcc() As String
	Property iSLDefDaysToPay() As Short
	Property iPLDefDaysToPay() As Short
	Property sECBFeedURL() As String
	Property sPrevProdID() As String
	Property sAutoCalcBBF() As String
	Property sPrintCoRegNo() As String
	Property sDisplayCurrencySymbol() As String
	Property sDocumentCurrencySymbol() As String
	Property sCanConsolidateCompany() As String
	Property sConsolidationPassword() As String
	Property sIncludeOnlyOnCheques() As String
	Property iCompanyYearEstablished() As Short
	Property iCompanyStatus() As Short
	Property iCompanyType() As Short
	Property iSOWarningPrintBatchExceeds() As Short
	Property iPOWarningPrintBatchExceeds() As Short
	Property sSOWarningPrintBatchExceeds() As String
	Property sPOWarningPrintBatchExceeds() As String
	Property sSLWarningDuplicateRef() As String
	Property sPLWarningDuplicateRef() As String
	Property sCBWarningDuplicateRef() As String
	Property sChargeLatePaymentFee() As String
	Property lLatePaymentFeeAcct() As Integer
	Property iCreditControlDaysHighRisk() As Short
	Property iCreditControlDaysMediumRisk() As Short
	Property iCreditControlDaysFollowup() As Short
	Property sCreditControlShowInactive() As String
	Property sDocEmailAddrCCM() As String
	Property sDocEmailAddrRem() As String
	Property lNextVarNoteNum() As Integer
	Property sExtNotesRebuildAttempted() As String
	Property sSepaActivated() As String
	Property sUseFCTrnRate() As String
	Property sInvertNonEuroRate() As String
	Property sUnusedSpace() As String
	''' <summary>
	''' Returns the interface type rather than a concrete class, so callers keep working through
	''' this interface. Whether the result shares any state with the source is up to the
	''' implementation.
	''' </summary>
	Function Clone() As IMTACENTRecord
End Interface
