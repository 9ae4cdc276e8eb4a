' Declares the contract for one settings record and the routines that manage the table holding it.
' The Record Interface properties carry a name and address, ledger account numbers, calendar and
' closure values indexed by year and period, Int32 counters and many String option values. The
' routine regions open and close the table, position on records, and write them back. The contract
' itself imposes no order of calls, so any required sequence comes from the implementing class.
' The Currency-tagged Decimal members control how those amounts are marshaled when they cross to
' unmanaged or COM code.
Imports System.Runtime.InteropServices

''' <summary>
''' Every property in the Record Interface region is declared read-write, indexed ones included, so
''' an implementing class must supply both a getter and a setter for each. The routine region holds
''' the only read-only members.
''' </summary>
Public Interface IMTACENT

#Region "Record Interface"
  Property sName As String
  ''' <summary>
  ''' sAddr takes an Integer index, and the interface sets no bounds on it. The valid range of
  ''' indexes, and what an out-of-range index does, are left to the implementation. The same holds
  ''' for every other property indexed by a plain x As Integer, such as iSLAged, lSLDiscSplit and
  ''' sPriceName.
  ''' </summary>
  Property sAddr(ByVal x As Integer) As String
  Property sPostcode As String
  Property sCountry As String
  Property sTelNo As String
  Property sFax As String
  Property sEmail As String
  Property sWWW As String
  Property sECCntry As String
  Property sCoVatNum As String
  Property sPeriod13 As String
  Property sOneDept As String
  Property sDefDept As String
  ''' <summary>
  ''' Short members such as this one hold -32,768 to 32,767. Because VB checks narrowing
  ''' conversions, assigning an Integer such as 40000 raises OverflowException at run time instead
  ''' of wrapping to a negative value.
  ''' </summary>
  Property iLockDelay As Short
  Property sECCompany As String
  Property sAgeDayMonth As String
  Property iSLAged(x As Integer) As Short
  Property iPLAged(x As Integer) As Short
  ''' <summary>
  ''' Date-named members such as this one, dNLDate and dLastBackup are typed Int32 rather than Date.
  ''' The numeric encoding they use is not defined by the interface, so converting them to and from
  ''' Date is up to the caller or the implementer.
  ''' </summary>
  Property dFiscalEnd As Int32
  ''' <summary>
  ''' dFinPerSt and dFinPerEd take identical Year and Period arguments, so a caller can read the two
  ''' values for one Year and Period with the same pair of indexes. VB will not compile a use of
  ''' either property without both arguments.
  ''' </summary>
  Property dFinPerSt(Year As elvaLixYear, Period As elvaLixPeriod) As Int32
  Property dFinPerEd(Year As elvaLixYear, Period As elvaLixPeriod) As Int32
  ''' <summary>
  ''' The four closure members are Strings rather than Booleans, and the interface does not define
  ''' which string values they hold. Because the indexes are enums, a caller can still pass an
  ''' undefined value through CType, so range checking cannot rely on the parameter types alone.
  ''' </summary>
  Property sNLClosed(Year As elvaLixYear, Period As elvaLixPeriod) As String
  Property sSLClosed(Year As elvaLixYear, Period As elvaLixPeriod) As String
  Property sPLClosed(Year As elvaLixYear, Period As elvaLixPeriod) As String
  Property sCBClosed(Year As elvaLixYear, Period As elvaLixPeriod) As String
  Property dNLDate As Int32
  Property dSLDate As Int32
  Property dPLDate As Int32
  ''' <summary>
  ''' The account members from here to lOpenBalAcct store only an Int32 number. Nothing in this
  ''' contract ties that number to an existing account, so any validation belongs to the caller or
  ''' the implementation.
  ''' </summary>
  Property lSLAcct As Int32
  Property lPLAcct As Int32
  Property lUnusedAcct As Int32
  Property lSuspenseAcct As Int32
  Property lRetEarnAcct As Int32
  Property lProfitBFAcct As Int32
  Property lDiscGivenSLAcct As Int32
  Property lDiscTakenPLAcct As Int32
  Property lStockAdjAcct As Int32
  Property lSalesAcct As Int32
  Property lCOGSAcct As Int32
  Property lStockAcct As Int32
  Property lWriteOffAcct As Int32
  Property lBankInterestRecAcct As Int32
  Property lBankInterestPayAcct As Int32
  Property lBankChargesPayAcct As Int32
  Property lBankChqBookDutyAcct As Int32
  Property lPLInvSuspense As Int32
  Property lODueInterestAcct As Int32
  Property lProtxCreditCardCommissionsAcct As Int32
  Property lProtxDebitCardChargesAcct As Int32
  Property lOpenBalAcct As Int32
  Property lLastBackupBatchNo As Int32
  Property lSLDiscSplit(x As Integer) As Int32
  Property lPLDiscSplit(x As Integer) As Int32
  ''' <summary>
  ''' The lNext counters are plain read-write Int32 properties, and the contract offers no increment
  ''' routine. Advancing one therefore takes a read, an add and a write as separate calls. At
  ''' 2,147,483,647, adding one raises OverflowException under VB's default checked integer
  ''' arithmetic.
  ''' </summary>
  Property lNextBatch As Int32
  Property lNextSLInvNum As Int32
  Property lNextSLDispNum As Int32
  Property lNextSONum As Int32
  Property lNextPONum As Int32
  Property lNextRecTrxID As Int32
  Property lNextTrad As Int32
  Property lNextGMV As Int32
  Property lQuickJnlCount As Int32
  Property lLastUpgradeBatch As Int32
  Property iDefVATLow As Short
  Property iDefVATRCSLLow As Short
  Property dLastBatchDate As Int32
  Property lAccountantID As Int32
  Property iProtxHoldingBankAcctIndex As Short
  Property iDefVATRCSLStd As Short
  Property iDefVATStd As Short
  Property iDefVATZero As Short
  Property iDefVATExempt As Short
  Property iDefVATOScope As Short
  ''' <summary>
  ''' Single members such as this one, sngIR35AllowPerc and sngMinMargPerc keep about seven
  ''' significant digits. A value like 0.1 is stored only approximately, so exact equality tests
  ''' against them can fail where a Decimal member would compare exactly.
  ''' </summary>
  Property sngVATTol As Single
  Property sUseVAT As String
  Property sLastAudWho As String
  Property dLastAudDate As Int32
  Property lLstAudBegAcct As Int32
  Property lLstAudEndAcct As Int32
  Property lLstAudBegBatch As Int32
  Property lLstAudEndBatch As Int32
  Property sInvPostStockCost As String
  Property sShowMargin As String
  Property sCWO As String
  Property sCashAcc As String
  Property sShowVAT As String
  Property sLineVAT As String
  Property sChqTextType As String
  Property sUseChqWriter As String
  Property sNLMode As String
  Property sSLMode As String
  Property sPLMode As String
  Property sCBMode As String
  Property sCostType As String
  Property sNegBackAlt As String
  Property sIrishSDisc As String
  Property sDefSlsp As String
  Property sConsolidated As String
  Property sPrtNow As String
  Property sMRP As String
  Property sSOForceMarketCode As String
  Property sSetNLDate As String
  Property sSetSLDate As String
  Property sSetPLDate As String
  Property sShowCueCards As String
  Property sEnterMovesBetweenFields As String
  Property sWarnOnSave As String
  Property sWarnOnEdit As String
  Property sWarnOnDelete As String
  Property sShow2DecInSummary As String
  Property sQuickReports As String
  Property sUserWelcomed As String
  Property sUseIR35 As String
  Property sDispLists As String
  Property sAutoRefresh As String
  Property sDisplayToolBar As String
  Property sEnableSysEvents As String
  Property sShowFullDblEntryInDrillDown As String
  Property sCentury As String
  Property sDateStyle As String
  Property sDelim As String
  Property sFinYearType As String
  Property sPrintHeadType As String
  Property sIsSampleData As String
  Property sUsePlus4Tab As String
  Property sEnableSounds As String
  Property sAllowExportToDataFolder As String
  Property sAutoAllocInvPmt As String
  Property sIrishBaseCurrency As String
  Property sIrishShowAltCurrency As String
  Property sAutoDeleteOrdersOnPosting As String
  Property sStartFullScreen As String
  Property sSOAnaProdCode As String
  Property sPOAnaProdCode As String
  Property sAutoFixTB As String
  Property sUseGMV As String
  Property sBOCost As String
  Property sXMLOrders As String
  Property sSendXMLasHTML As String
  Property sDiscExt As String
  Property sShowDiscProd As String
  Property iSONumCopies As Short
  Property iPONumCopies As Short
  Property sPriceName(x As Integer) As String
  Property iPriceDecPlaces As Short
  Property sInvDefaultType As String
  Property sInvAllowDisc As String
  Property sInvAutoPost As String
  Property sInvPrtBoxes As String
  Property sInvPrtCWOInfo As String
  Property sInvPrtServItemCodes As String
  Property sInvPrtServVATRates As String
  Property sInvPrtGoodsItemCodes As String
  Property iInvPrtLinesPerPage As Short
  Property sInvPrtGoodsVATRates As String
  Property sCurrLocalSymbol As String
  Property sCurrEuroSymbol As String
  Property sCurrShowSOOrders As String
  Property sCurrShowSLStmt As String
  Property sCurrShowPLRemit As String
  Property iStmtBBFDays As Short
  Property sStmtAgeType As String
  Property sStmtAgeMonthIdent As String
  Property sStmtIncZBalTrx As String
  Property sStmtIncCustPmts As String
  Property sStmtIncCRBal As String
  Property sStmtExcLowBal As String
  Property sStmtShowAsBBF As String
  Property sStmtReserved As String
  ''' <summary>
  ''' Decimal members tagged MarshalAs(UnmanagedType.Currency) cross to unmanaged callers as an OLE
  ''' CURRENCY, a 64-bit integer scaled by 10,000. For example, 12.34567 arrives as 12.3457. Values
  ''' beyond about ±922,337,203,685,477 cannot be represented, and the conversion fails.
  ''' </summary>
  Property cStmtLowBalAmt As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property iStmtAgeDays(x As Integer) As Short
  Property sBankRecGroupRec As String
  Property sBankRecGroupPmt As String
  Property sBankRecAutoSort As String
  Property sUnused(x As Integer) As String
  Property sAssemblyCost As String
  Property iUnused(x As Integer) As Short
  Property sngIR35AllowPerc As Single
  Property iVATReporting As Short
  Property iODStop As Short
  Property lRptRefresh As Int32
  Property i625Defaults(x As Integer) As Short
  Property iNumUsers As Short
  Property lSerial As Int32
  Property sHashNumx As String
  Property dExpires As Int32
  Property cCurTurnOver As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property sUnlocking As String
  Property sLiName As String
  Property sMultiBooks As String
  Property sLevel As String
  Property sGUID As String
  Property sClientID As String
  Property iCountryCode As Short
  Property sProgVer As String
  Property sDataVer As String
  Property dLastBackup As Int32
  Property lCompID As Int32
  Property dLastConsol As Int32
  Property lLastConvBatch As Int32
  Property lLastEuroConvBatch As Int32
  Property lLastEuroConvSONum As Int32
  Property lLastEuroConvPONum As Int32
  Property sConsolRePost As String
  Property sConvertedFrom As String
  Property sBackUpHDAuto As String
  Property sBackUpHDPath As String
  Property sBackUpHDPrompt As String
  Property sBackUpHDCompress As String
  Property sBackUpFDAuto As String
  Property sFixECVatRet As String
  Property sCheckBlankAddress As String
  Property iBackUpFDDays As Short
  Property sBackUpFDDrive As String
  Property sBackUpFDCompress As String
  Property iFirstDayOfWeek As Short
  Property iRemPrtLinesPerPage As Short
  Property sShowDRANOVANForms As String
  Property sShowSageForms As String
  Property sShowIntrastat As String
  Property sEuroFieldsSet As String
  Property sDefInvContact As String
  Property sSLAgeType As String
  Property sPLAgeType As String
  Property sUseOldRecon As String
  Property lNextNoteID As Int32
  Property lNextCallID As Int32
  Property sInvPaperType As String
  Property sStmtPaperType As String
  Property sPOPrtNow As String
  Property sOverallDisc As String
  Property sEnableProjectCosting As String
  Property sMultiDisc As String
  Property sODueOperationMode As String
  Property sODuePrintNoticeOn As String
  Property cODueMinOSBal As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property iODueDefTerms As Short
  Property sODueNoticeText As String
  Property sngMinMargPerc As Single
  Property sOpBalDef As String
  Property sPOCostingType As String
  Property sReptDefNoteType As String
  Property sIntelliRange As String
  Property sCoRegNum As String
  Property sPODescPrintMode As String
  Property sDocEmailAddrQuo As String
  Property sDocEmailAddrPro As String
  Property sDocEmailAddrAck As String
  Property sDocEmailAddrInv As String
  Property sDocEmailAddrStm As String
  Property sDocEmailAddrPur As String
  Property sAutoStockOption As String
  Property sExplodeAssembly As String
  Property sFixVatECSLDate As String
  Property sWarnOnLowMargin As String
  Property sProjAnalDesc(x As Integer) As String
  Property sEmailDisableResolveName As String
  Property sPrintCOPYWatermark As String
  Property sAllowPartialShipTextEdit As String
  Property sEnableProjectCostingVATSupport As String
  Property sShowBSDStationery As String
  Property sAllowInvoicingCompletedPOs As String
  Property sAllowReceivingCompletedPOs As String
  Property sPrintFrom611Dest As String
  Property sRetailGrossPriceName As String
  Property sRSSFeedURL As String
  Property sSLRecAutoAlloc As String
  Property sSLRecDefaultAllocOption As String
  Property sSLRecOnDblClickOption As String
  Property sPLPmtAutoAlloc As String
  Property sPLPmtDefaultAllocOption As String
  Property sPLPmtOnDblClickOption As String
  Property sFixedAssetAnalDesc(x As Integer) As String
  Property sDRANOVANNav As String
  Property sCISEnabled As String
  Property sCISCoStatus As String
  Property sCISUTR As String
  Property sCISAORefPt1 As String
  Property sCISAORefPt2 As String
  Property sCISAORefPt3 As String
  ''' <summary>
  ''' sCISAORef and its three Pt members are separate read-write Strings, as are sCISERRef and its
  ''' two parts. Nothing in this contract keeps a whole value and its parts in step, so a caller
  ''' cannot count on setting one to change the others.
  ''' </summary>
  Property sCISAORef As String
  Property sCISERRefPt1 As String
  Property sCISERRefPt2 As String
  Property sCISERRef As String
  Property sCISFixUpCent As String
  Property sCISUnused As String
  Property lCISNLLiability As Int32
  Property sCISeSubUserID As String
  Property sCISeSubPassword As String
  Property sCISeSubForename As String
  Property sCISeSubSurname As String
  Property sCISeSubTelNo As String
  Property sCISeSubEmail As String
  Property sMappingOn As String
  Property sLocateURL As String
  Property sRouteURL As String
  Property sEnableRCSL As String
  Property cRCSLDeminimisLimit As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property sSO611ShowProdDetails As String
  Property sProtxEnabled As String
  Property sProtxVendorID As String
  Property sProtxEmail As String
  Property sProtxCV2Enabled As String
  Property sProtxCurrency As String
  Property seVATUserID As String
  Property seVATPassword As String
  Property seVATForename As String
  Property seVATSurname As String
  Property seVATTelNo As String
  Property seVATEmail As String
  Property seVATBranchNo As String
  Property seVATPostCode As String
  Property sBackupWarningEnabled As String
  Property sBackupAutoDocLib As String
  Property sUseNewBankAssistant As String
  Property iBackupWarningDays As Short
  Property sDUNSNumber As String
  Property sCISUseChqWriter As String
  Property sShow052DblEntryAdj As String
  Property sAddressCompressionMode As String
  Property sCWODefPmtMethod As String
  Property seVATECSLApplyStrictValidation As String
  Property sVATScheme As String
  Property iVATFlatRateAssets As Short
  Property iPrimaryBankAccount As Short
  Property cVATFlatRateAssetThreshold As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property iRTDVATRates(x As Integer) As Short
  Property sExcelIntegration As String
  Property sCreditStop As String
  Property sDisablePacioliLoginOverride As String
  Property sCustDefValediction As String
  Property sCustDefPrice As String
  Property sCustDefStatements As String
  Property sCustDefDynamicDiscount As String
  Property sCustDefSendMail As String
  Property sCustDefInactive As String
  Property sCustDefVATtype As String
  Property sCustDefRegistered As String
  Property sSuppDefValediction As String
  Property sSuppDefSendMail As String
  Property sSuppDefInactive As String
  Property sSuppDefVATtype As String
  Property sSuppDefRegistered As String
  Property sSuppDefSubcontractor As String
  Property sProdDefType As String
  Property sProdDefGoodsService As String
  Property sProdDefVATrate As String
  Property sProdDefDiscontinued As String
  Property sProdDefCommission As String
  Property iCollexBank As Short
  Property sDisplayPmtInstructions As String
  Property sDisplayOnProformas As String
  Property sDisplayOnInvoices As String
  Property sDisplayOnStatements As String
  Property sEmailDocFormat As String
  Property sEnableTransactions As String
  Property sSLRememberNLDist As String
  Property sPLRememberNLDist As String
  Property sRecycleBinNotes As String
  Property sSuppRemittancePaperType As String
  Property sCustDefAlsoSupp As String
  Property sCustDefContactType As String
  Property sSuppDefAlsoCust As String
  Property sSuppDefContactType As String
  Property sProdDefIntrastat As String
  Property sConfigurationRequired As String
  Property iMultiFormBoxOption As Short
  Property lTransactionLevel As Int32
  Property iPrevProdMajorVer As Short
  Property iPrevProdMinorVer As Short
  Property dPrevProdUpgraded As Int32
  Property sCustomerCaption As String
  Property sCustomerCaptionPlural As String
  Property sSOPrintCollate As String
  Property sVATReturnStartWizard As String
  Property sVATReturnAllowAdjustments As String
  Property sUseQuickLogin As String
  Property sEnableDynDisc As String
  Property sHMRCRegistered As String
  Property sHMRCsameCIS As String
  Property sUseBackColour As String
  Property lBackColour As Int32
  Property sCustDefCashOnlyAcc As String
  Property sSuppDefCashOnlyAcc As String
  Property iSLDefDaysToPay As Short
  Property iPLDefDaysToPay As Short
  Property sECBFeedURL As String
  Property sPrevProdID As String
  Property sAutoCalcBBF As String
  Property sPrintCoRegNo As String
  Property sDisplayCurrencySymbol As String
  Property sDocumentCurrencySymbol As String
  Property sCanConsolidateCompany As String
  Property sConsolidationPassword As String
  Property sIncludeOnlyOnCheques As String
  Property iCompanyYearEstablished As Short
  Property iCompanyStatus As Short
  Property iCompanyType As Short
  ''' <summary>
  ''' Each of these four names appears twice, once as a Short and once as a String, and each member
  ''' is declared independently. Writing one member of a pair does not, by this contract, change the
  ''' other.
  ''' </summary>
  Property iSOWarningPrintBatchExceeds As Short
  Property iPOWarningPrintBatchExceeds As Short
  Property sSOWarningPrintBatchExceeds As String
  Property sPOWarningPrintBatchExceeds As String
  Property sSLWarningDuplicateRef As String
  Property sPLWarningDuplicateRef As String
  Property sCBWarningDuplicateRef As String
  Property sChargeLatePaymentFee As String
  Property lLatePaymentFeeAcct As Int32
  Property iCreditControlDaysHighRisk As Short
  Property iCreditControlDaysMediumRisk As Short
  Property iCreditControlDaysFollowup As Short
  Property sCreditControlShowInactive As String
  Property sDocEmailAddrCCM As String
  Property sDocEmailAddrRem As String
  Property lNextVarNoteNum As Int32
  Property sExtNotesRebuildAttempted As String
  Property sSepaActivated As String
  Property sUseFCTrnRate As String
  Property sInvertNonEuroRate As String
  Property sUnusedSpace As String
#End Region

#Region "Routines"
  ''' <summary>
  ''' RecordLengthIsValid takes no arguments, so any check it makes can only use state the instance
  ''' already holds or can reach. Along with the read-only Length, it is the contract's only view of
  ''' record size.
  ''' </summary>
  Function RecordLengthIsValid() As Boolean
  ''' <summary>
  ''' Returns an Int32 and takes nothing. The Boolean routines in the regions below expose no status
  ''' code of their own, only True or False.
  ''' </summary>
  Function GetLastError() As Int32
  ''' <summary>
  ''' Returns the interface type, not the concrete class. A caller who needs to pass the clone to
  ''' InsertFromSimilarTable must therefore cast it to MTACENT. That cast raises
  ''' InvalidCastException if an implementation returns some other class.
  ''' </summary>
  Function Clone() As IMTACENT
  Function CRC() As Int32

  ''' <summary>
  ''' TableName, Count and Length are the contract's only read-only members, so callers cannot
  ''' assign them. Count and Length are Int32, which caps each at 2,147,483,647.
  ''' </summary>
  ReadOnly Property TableName() As String
  ReadOnly Property Count() As Int32
  ReadOnly Property Length() As Int32

#End Region

#Region "Standard Functions"
  Function ReIndex() As Boolean
  ''' <summary>
  ''' Only DataPath is required. A call such as Open(path) uses btrOpen.Normal as the mode and
  ''' eTrxIDs.eTrxNone as the transaction argument. VB compiles optional-parameter defaults into
  ''' each calling site, so changing a default here reaches existing callers only once they are
  ''' rebuilt.
  ''' </summary>
  Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
  Function Close() As Boolean
  ''' <summary>
  ''' SearchByKey0 and SearchByName are Subs that each take one String and return nothing. Any
  ''' effect they have can only show up through later members of the same instance, or in what it
  ''' reaches.
  ''' </summary>
  Sub SearchByKey0(sName As String)
  Sub SearchByName(sName As String)
  Sub PopulateKey0()
  ''' <summary>
  ''' Every Find routine returns Boolean and takes an optional btrLock that defaults to
  ''' btrLock.None, so a plain FindFirst() or FindNext() requests no lock. Passing another btrLock
  ''' value is the only way to ask for one.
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
  ''' Update and Insert take no arguments, so whatever they write can only come from state the
  ''' instance holds. That state includes the values set through the Record Interface properties.
  ''' </summary>
  Function Update() As Boolean
  Function Insert() As Boolean
  ''' <summary>
  ''' Takes the concrete MTACENT class rather than IMTACENT. Only that class, or a class derived
  ''' from it, can be passed here, and another implementation of this interface is rejected at
  ''' compile time.
  ''' </summary>
  Function InsertFromSimilarTable(Table As MTACENT) As Boolean
  Function Zap() As Boolean
#End Region

End Interface
