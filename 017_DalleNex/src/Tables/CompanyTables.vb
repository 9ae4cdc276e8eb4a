Option Strict Off
Option Explicit On

''' <summary>
''' Engine of the MTACENT table (company settings). SetKeyValues sets key 0 (sName) from the
''' value given, or from the current record when none is given.
''' </summary>
Public Class ISAMFile
    Inherits BtrieveTable(Of MTACENTRecord)

    ''' <summary>
    ''' Passes the table name and the key field list to the base engine. A composite key would list
    ''' several names in one comma-separated string, as other engines here do (for example
    ''' "sParent,sCat"), so this key is sName alone.
    ''' </summary>
    Public Sub New()
        MyBase.New("MTACENT", "sName")
    End Sub

    ''' <summary>
    ''' Returns the engine's current record by reference, since MTACENTRecord is a class. Changing a
    ''' property on the returned object changes the record the engine holds, and there is no
    ''' separate copy to keep in step.
    ''' </summary>
    Public ReadOnly Property Buffer() As MTACENTRecord
        Get
            ' Buf lives in the base class. After SetDataBuffer it is the very instance the caller
            ' passed in, and after SetDataBuffer(Nothing) this property returns Nothing.
            Return Buf
        End Get
    End Property

    ''' <summary>
    ''' Stores the caller's reference and does not copy it. Any later change the caller makes to
    ''' that record object is also seen through Buffer.
    ''' </summary>
    Public Sub SetDataBuffer(ByVal record As MTACENTRecord)
        ' Only hands the record over; nothing is written until Insert or Update.
        Buf = record
    End Sub

    ''' <summary>
    ''' Because of ParamArray, a call with no arguments still arrives as an empty array, not
    ''' Nothing. Every value given is forwarded unchanged to key number 0.
    ''' </summary>
    Public Sub SetKeyValues(ByVal ParamArray values As Object())
        SetKey(0, values)
    End Sub

End Class

''' <summary>
''' Record of the MTACENT table; Data is the record itself.
''' </summary>
Public Class MTACENTRecord
    Inherits BtrieveRecord

    ''' <summary>
    ''' Scalar String properties start as Nothing, not as an empty string. Code such as sName.Length
    ''' on a new record throws NullReferenceException until the property has been assigned.
    ''' </summary>
    Public Property sName As String
    ''' <summary>
    ''' New String(20) {} gives 21 elements, indices 0 to 20, all Nothing at first. The initializer
    ''' runs for each new record, so two records never share this array. Assigning a different array
    ''' to the property replaces it, and its length then follows the new array.
    ''' </summary>
    Public Property sAddr As String() = New String(20) {}
    Public Property sPostcode As String
    Public Property sCountry As String
    Public Property sTelNo As String
    Public Property sFax As String
    Public Property sEmail As String
    Public Property sWWW As String
    Public Property sECCntry As String
    Public Property sCoVatNum As String
    Public Property sPeriod13 As String
    Public Property sOneDept As String
    Public Property sDefDept As String
    ''' <summary>
    ''' A Short holds -32768 to 32767. With Option Strict Off an Integer can be assigned here
    ''' without a cast, but a value such as 40000 throws OverflowException at run time rather than
    ''' being truncated.
    ''' </summary>
    Public Property iLockDelay As Short
    Public Property sECCompany As String
    Public Property sAgeDayMonth As String
    ''' <summary>
    ''' Holds 21 Short elements, indices 0 to 20, each starting at 0. The array is created fresh for
    ''' each record instance.
    ''' </summary>
    Public Property iSLAged As Short() = New Short(20) {}
    ''' <summary>
    ''' Has the same shape and defaults as iSLAged, a separate array of 21 Shorts starting at 0. It
    ''' is not linked to iSLAged in any way.
    ''' </summary>
    Public Property iPLAged As Short() = New Short(20) {}
    Public Property dFiscalEnd As Integer
    ''' <summary>
    ''' New Integer(4, 14) {} is a two-dimensional array with bounds 0 to 4 and 0 to 14. That is 5
    ''' by 15, or 75 elements, all 0 at first. GetLength(0) returns 5 and GetLength(1) returns 15.
    ''' </summary>
    Public Property dFinPerSt As Integer(,) = New Integer(4, 14) {}
    ''' <summary>
    ''' Declared with the same 5 by 15 shape as dFinPerSt, so the same pair of indices, such as (2,
    ''' 7), is valid in both arrays.
    ''' </summary>
    Public Property dFinPerEd As Integer(,) = New Integer(4, 14) {}
    ''' <summary>
    ''' A two-dimensional String array, 5 by 15, whose 75 elements all start as Nothing. The same
    ''' shape is declared for sSLClosed, sPLClosed and sCBClosed below.
    ''' </summary>
    Public Property sNLClosed As String(,) = New String(4, 14) {}
    Public Property sSLClosed As String(,) = New String(4, 14) {}
    Public Property sPLClosed As String(,) = New String(4, 14) {}
    ''' <summary>
    ''' Last of the four 5 by 15 String arrays. Each is created separately per record, so writing
    ''' one does not touch the others.
    ''' </summary>
    Public Property sCBClosed As String(,) = New String(4, 14) {}
    Public Property dNLDate As Integer
    Public Property dSLDate As Integer
    Public Property dPLDate As Integer
    Public Property lSLAcct As Integer
    Public Property lPLAcct As Integer
    Public Property lUnusedAcct As Integer
    Public Property lSuspenseAcct As Integer
    Public Property lRetEarnAcct As Integer
    Public Property lProfitBFAcct As Integer
    Public Property lDiscGivenSLAcct As Integer
    Public Property lDiscTakenPLAcct As Integer
    Public Property lStockAdjAcct As Integer
    Public Property lSalesAcct As Integer
    Public Property lCOGSAcct As Integer
    Public Property lStockAcct As Integer
    Public Property lWriteOffAcct As Integer
    Public Property lBankInterestRecAcct As Integer
    Public Property lBankInterestPayAcct As Integer
    Public Property lBankChargesPayAcct As Integer
    Public Property lBankChqBookDutyAcct As Integer
    Public Property lPLInvSuspense As Integer
    Public Property lODueInterestAcct As Integer
    Public Property lProtxCreditCardCommissionsAcct As Integer
    Public Property lProtxDebitCardChargesAcct As Integer
    Public Property lOpenBalAcct As Integer
    Public Property lLastBackupBatchNo As Integer
    ''' <summary>
    ''' Holds 21 Integer elements, indices 0 to 20, each starting at 0.
    ''' </summary>
    Public Property lSLDiscSplit As Integer() = New Integer(20) {}
    ''' <summary>
    ''' Declared with the same 21-element shape as lSLDiscSplit but as an independent array.
    ''' </summary>
    Public Property lPLDiscSplit As Integer() = New Integer(20) {}
    Public Property lNextBatch As Integer
    Public Property lNextSLInvNum As Integer
    Public Property lNextSLDispNum As Integer
    Public Property lNextSONum As Integer
    Public Property lNextPONum As Integer
    Public Property lNextRecTrxID As Integer
    Public Property lNextTrad As Integer
    Public Property lNextGMV As Integer
    Public Property lQuickJnlCount As Integer
    Public Property lLastUpgradeBatch As Integer
    Public Property iDefVATLow As Short
    Public Property iDefVATRCSLLow As Short
    Public Property dLastBatchDate As Integer
    Public Property lAccountantID As Integer
    Public Property iProtxHoldingBankAcctIndex As Short
    Public Property iDefVATRCSLStd As Short
    Public Property iDefVATStd As Short
    Public Property iDefVATZero As Short
    Public Property iDefVATExempt As Short
    Public Property iDefVATOScope As Short
    ''' <summary>
    ''' A Single keeps about 7 significant decimal digits in binary form. A value such as 0.1 is
    ''' stored only approximately, so comparing it with = against a computed value can fail.
    ''' </summary>
    Public Property sngVATTol As Single
    Public Property sUseVAT As String
    Public Property sLastAudWho As String
    Public Property dLastAudDate As Integer
    Public Property lLstAudBegAcct As Integer
    Public Property lLstAudEndAcct As Integer
    Public Property lLstAudBegBatch As Integer
    Public Property lLstAudEndBatch As Integer
    Public Property sInvPostStockCost As String
    Public Property sShowMargin As String
    Public Property sCWO As String
    Public Property sCashAcc As String
    Public Property sShowVAT As String
    Public Property sLineVAT As String
    Public Property sChqTextType As String
    Public Property sUseChqWriter As String
    Public Property sNLMode As String
    Public Property sSLMode As String
    Public Property sPLMode As String
    Public Property sCBMode As String
    Public Property sCostType As String
    Public Property sNegBackAlt As String
    Public Property sIrishSDisc As String
    Public Property sDefSlsp As String
    Public Property sConsolidated As String
    Public Property sPrtNow As String
    Public Property sMRP As String
    Public Property sSOForceMarketCode As String
    Public Property sSetNLDate As String
    Public Property sSetSLDate As String
    Public Property sSetPLDate As String
    Public Property sShowCueCards As String
    Public Property sEnterMovesBetweenFields As String
    Public Property sWarnOnSave As String
    Public Property sWarnOnEdit As String
    Public Property sWarnOnDelete As String
    Public Property sShow2DecInSummary As String
    Public Property sQuickReports As String
    Public Property sUserWelcomed As String
    Public Property sUseIR35 As String
    Public Property sDispLists As String
    Public Property sAutoRefresh As String
    Public Property sDisplayToolBar As String
    Public Property sEnableSysEvents As String
    Public Property sShowFullDblEntryInDrillDown As String
    Public Property sCentury As String
    Public Property sDateStyle As String
    Public Property sDelim As String
    Public Property sFinYearType As String
    Public Property sPrintHeadType As String
    Public Property sIsSampleData As String
    Public Property sUsePlus4Tab As String
    Public Property sEnableSounds As String
    Public Property sAllowExportToDataFolder As String
    Public Property sAutoAllocInvPmt As String
    Public Property sIrishBaseCurrency As String
    Public Property sIrishShowAltCurrency As String
    Public Property sAutoDeleteOrdersOnPosting As String
    Public Property sStartFullScreen As String
    Public Property sSOAnaProdCode As String
    Public Property sPOAnaProdCode As String
    Public Property sAutoFixTB As String
    Public Property sUseGMV As String
    Public Property sBOCost As String
    Public Property sXMLOrders As String
    Public Property sSendXMLasHTML As String
    Public Property sDiscExt As String
    Public Property sShowDiscProd As String
    Public Property iSONumCopies As Short
    Public Property iPONumCopies As Short
    ''' <summary>
    ''' Holds 21 String elements, indices 0 to 20, all starting as Nothing.
    ''' </summary>
    Public Property sPriceName As String() = New String(20) {}
    Public Property iPriceDecPlaces As Short
    Public Property sInvDefaultType As String
    Public Property sInvAllowDisc As String
    Public Property sInvAutoPost As String
    Public Property sInvPrtBoxes As String
    Public Property sInvPrtCWOInfo As String
    Public Property sInvPrtServItemCodes As String
    Public Property sInvPrtServVATRates As String
    Public Property sInvPrtGoodsItemCodes As String
    Public Property iInvPrtLinesPerPage As Short
    Public Property sInvPrtGoodsVATRates As String
    Public Property sCurrLocalSymbol As String
    Public Property sCurrEuroSymbol As String
    Public Property sCurrShowSOOrders As String
    Public Property sCurrShowSLStmt As String
    Public Property sCurrShowPLRemit As String
    Public Property iStmtBBFDays As Short
    Public Property sStmtAgeType As String
    Public Property sStmtAgeMonthIdent As String
    Public Property sStmtIncZBalTrx As String
    Public Property sStmtIncCustPmts As String
    Public Property sStmtIncCRBal As String
    Public Property sStmtExcLowBal As String
    Public Property sStmtShowAsBBF As String
    Public Property sStmtReserved As String
    ''' <summary>
    ''' A Decimal is stored in base 10 with 28 to 29 significant digits, so 0.1 is held exactly,
    ''' unlike the Single properties. It starts at 0.
    ''' </summary>
    Public Property cStmtLowBalAmt As Decimal
    ''' <summary>
    ''' Holds 21 Short elements, indices 0 to 20, each starting at 0.
    ''' </summary>
    Public Property iStmtAgeDays As Short() = New Short(20) {}
    Public Property sBankRecGroupRec As String
    Public Property sBankRecGroupPmt As String
    Public Property sBankRecAutoSort As String
    ''' <summary>
    ''' Holds 21 String elements, all starting as Nothing.
    ''' </summary>
    Public Property sUnused As String() = New String(20) {}
    Public Property sAssemblyCost As String
    ''' <summary>
    ''' Holds 21 Short elements, all starting at 0.
    ''' </summary>
    Public Property iUnused As Short() = New Short(20) {}
    ''' <summary>
    ''' A Single, so it has the same roughly 7-digit precision as sngVATTol.
    ''' </summary>
    Public Property sngIR35AllowPerc As Single
    Public Property iVATReporting As Short
    Public Property iODStop As Short
    Public Property lRptRefresh As Integer
    ''' <summary>
    ''' Holds 21 Short elements, indices 0 to 20, each starting at 0.
    ''' </summary>
    Public Property i625Defaults As Short() = New Short(20) {}
    Public Property iNumUsers As Short
    Public Property lSerial As Integer
    Public Property sHashNumx As String
    Public Property dExpires As Integer
    ''' <summary>
    ''' A Decimal, so it is exact in base 10 and starts at 0.
    ''' </summary>
    Public Property cCurTurnOver As Decimal
    Public Property sUnlocking As String
    Public Property sLiName As String
    Public Property sMultiBooks As String
    Public Property sLevel As String
    Public Property sGUID As String
    Public Property sClientID As String
    Public Property iCountryCode As Short
    Public Property sProgVer As String
    Public Property sDataVer As String
    Public Property dLastBackup As Integer
    Public Property lCompID As Integer
    Public Property dLastConsol As Integer
    Public Property lLastConvBatch As Integer
    Public Property lLastEuroConvBatch As Integer
    Public Property lLastEuroConvSONum As Integer
    Public Property lLastEuroConvPONum As Integer
    Public Property sConsolRePost As String
    Public Property sConvertedFrom As String
    Public Property sBackUpHDAuto As String
    Public Property sBackUpHDPath As String
    Public Property sBackUpHDPrompt As String
    Public Property sBackUpHDCompress As String
    Public Property sBackUpFDAuto As String
    Public Property sFixECVatRet As String
    Public Property sCheckBlankAddress As String
    Public Property iBackUpFDDays As Short
    Public Property sBackUpFDDrive As String
    Public Property sBackUpFDCompress As String
    Public Property iFirstDayOfWeek As Short
    Public Property iRemPrtLinesPerPage As Short
    Public Property sShowDRANOVANForms As String
    Public Property sShowSageForms As String
    Public Property sShowIntrastat As String
    Public Property sEuroFieldsSet As String
    Public Property sDefInvContact As String
    Public Property sSLAgeType As String
    Public Property sPLAgeType As String
    Public Property sUseOldRecon As String
    Public Property lNextNoteID As Integer
    Public Property lNextCallID As Integer
    Public Property sInvPaperType As String
    Public Property sStmtPaperType As String
    Public Property sPOPrtNow As String
    Public Property sOverallDisc As String
    Public Property sEnableProjectCosting As String
    Public Property sMultiDisc As String
    Public Property sODueOperationMode As String
    Public Property sODuePrintNoticeOn As String
    ''' <summary>
    ''' A Decimal that starts at 0 on a new record.
    ''' </summary>
    Public Property cODueMinOSBal As Decimal
    Public Property iODueDefTerms As Short
    Public Property sODueNoticeText As String
    ''' <summary>
    ''' A Single, so it has the same roughly 7-digit binary precision as sngVATTol.
    ''' </summary>
    Public Property sngMinMargPerc As Single
    Public Property sOpBalDef As String
    Public Property sPOCostingType As String
    Public Property sReptDefNoteType As String
    Public Property sIntelliRange As String
    Public Property sCoRegNum As String
    Public Property sPODescPrintMode As String
    Public Property sDocEmailAddrQuo As String
    Public Property sDocEmailAddrPro As String
    Public Property sDocEmailAddrAck As String
    Public Property sDocEmailAddrInv As String
    Public Property sDocEmailAddrStm As String
    Public Property sDocEmailAddrPur As String
    Public Property sAutoStockOption As String
    Public Property sExplodeAssembly As String
    Public Property sFixVatECSLDate As String
    Public Property sWarnOnLowMargin As String
    ''' <summary>
    ''' Holds 21 String elements, indices 0 to 20, all Nothing at first.
    ''' </summary>
    Public Property sProjAnalDesc As String() = New String(20) {}
    Public Property sEmailDisableResolveName As String
    Public Property sPrintCOPYWatermark As String
    Public Property sAllowPartialShipTextEdit As String
    Public Property sEnableProjectCostingVATSupport As String
    Public Property sShowBSDStationery As String
    Public Property sAllowInvoicingCompletedPOs As String
    Public Property sAllowReceivingCompletedPOs As String
    Public Property sPrintFrom611Dest As String
    Public Property sRetailGrossPriceName As String
    Public Property sRSSFeedURL As String
    Public Property sSLRecAutoAlloc As String
    Public Property sSLRecDefaultAllocOption As String
    Public Property sSLRecOnDblClickOption As String
    Public Property sPLPmtAutoAlloc As String
    Public Property sPLPmtDefaultAllocOption As String
    Public Property sPLPmtOnDblClickOption As String
    ''' <summary>
    ''' Declared with the same 21-element String shape as sProjAnalDesc but as a separate array.
    ''' </summary>
    Public Property sFixedAssetAnalDesc As String() = New String(20) {}
    Public Property sDRANOVANNav As String
    Public Property sCISEnabled As String
    Public Property sCISCoStatus As String
    Public Property sCISUTR As String
    Public Property sCISAORefPt1 As String
    Public Property sCISAORefPt2 As String
    Public Property sCISAORefPt3 As String
    Public Property sCISAORef As String
    Public Property sCISERRefPt1 As String
    Public Property sCISERRefPt2 As String
    Public Property sCISERRef As String
    Public Property sCISFixUpCent As String
    Public Property sCISUnused As String
    Public Property lCISNLLiability As Integer
    Public Property sCISeSubUserID As String
    Public Property sCISeSubPassword As String
    Public Property sCISeSubForename As String
    Public Property sCISeSubSurname As String
    Public Property sCISeSubTelNo As String
    Public Property sCISeSubEmail As String
    Public Property sMappingOn As String
    Public Property sLocateURL As String
    Public Property sRouteURL As String
    Public Property sEnableRCSL As String
    ''' <summary>
    ''' A Decimal that starts at 0 and holds base-10 values exactly.
    ''' </summary>
    Public Property cRCSLDeminimisLimit As Decimal
    Public Property sSO611ShowProdDetails As String
    Public Property sProtxEnabled As String
    Public Property sProtxVendorID As String
    Public Property sProtxEmail As String
    Public Property sProtxCV2Enabled As String
    Public Property sProtxCurrency As String
    Public Property seVATUserID As String
    Public Property seVATPassword As String
    Public Property seVATForename As String
    Public Property seVATSurname As String
    Public Property seVATTelNo As String
    Public Property seVATEmail As String
    Public Property seVATBranchNo As String
    Public Property seVATPostCode As String
    Public Property sBackupWarningEnabled As String
    Public Property sBackupAutoDocLib As String
    Public Property sUseNewBankAssistant As String
    Public Property iBackupWarningDays As Short
    Public Property sDUNSNumber As String
    Public Property sCISUseChqWriter As String
    Public Property sShow052DblEntryAdj As String
    Public Property sAddressCompressionMode As String
    Public Property sCWODefPmtMethod As String
    Public Property seVATECSLApplyStrictValidation As String
    Public Property sVATScheme As String
    Public Property iVATFlatRateAssets As Short
    Public Property iPrimaryBankAccount As Short
    ''' <summary>
    ''' A Decimal that starts at 0.
    ''' </summary>
    Public Property cVATFlatRateAssetThreshold As Decimal
    ''' <summary>
    ''' Holds 21 Short elements, indices 0 to 20, each starting at 0.
    ''' </summary>
    Public Property iRTDVATRates As Short() = New Short(20) {}
    Public Property sExcelIntegration As String
    Public Property sCreditStop As String
    Public Property sDisablePacioliLoginOverride As String
    Public Property sCustDefValediction As String
    Public Property sCustDefPrice As String
    Public Property sCustDefStatements As String
    Public Property sCustDefDynamicDiscount As String
    Public Property sCustDefSendMail As String
    Public Property sCustDefInactive As String
    Public Property sCustDefVATtype As String
    Public Property sCustDefRegistered As String
    Public Property sSuppDefValediction As String
    Public Property sSuppDefSendMail As String
    Public Property sSuppDefInactive As String
    Public Property sSuppDefVATtype As String
    Public Property sSuppDefRegistered As String
    Public Property sSuppDefSubcontractor As String
    Public Property sProdDefType As String
    Public Property sProdDefGoodsService As String
    Public Property sProdDefVATrate As String
    Public Property sProdDefDiscontinued As String
    Public Property sProdDefCommission As String
    Public Property iCollexBank As Short
    Public Property sDisplayPmtInstructions As String
    Public Property sDisplayOnProformas As String
    Public Property sDisplayOnInvoices As String
    Public Property sDisplayOnStatements As String
    Public Property sEmailDocFormat As String
    Public Property sEnableTransactions As String
    Public Property sSLRememberNLDist As String
    Public Property sPLRememberNLDist As String
    Public Property sRecycleBinNotes As String
    Public Property sSuppRemittancePaperType As String
    Public Property sCustDefAlsoSupp As String
    Public Property sCustDefContactType As String
    Public Property sSuppDefAlsoCust As String
    Public Property sSuppDefContactType As String
    Public Property sProdDefIntrastat As String
    Public Property sConfigurationRequired As String
    Public Property iMultiFormBoxOption As Short
    Public Property lTransactionLevel As Integer
    Public Property iPrevProdMajorVer As Short
    Public Property iPrevProdMinorVer As Short
    Public Property dPrevProdUpgraded As Integer
    Public Property sCustomerCaption As String
    Public Property sCustomerCaptionPlural As String
    Public Property sSOPrintCollate As String
    Public Property sVATReturnStartWizard As String
    Public Property sVATReturnAllowAdjustments As String
    Public Property sUseQuickLogin As String
    Public Property sEnableDynDisc As String
    Public Property sHMRCRegistered As String
    Public Property sHMRCsameCIS As String
    Public Property sUseBackColour As String
    Public Property lBackColour As Integer
    Public Property sCustDefCashOnlyAcc As String
    Public Property sSuppDefCashOnlyAcc As String
    Public Property iSLDefDaysToPay As Short
    Public Property iPLDefDaysToPay As Short
    Public Property sECBFeedURL As String
    Public Property sPrevProdID As String
    Public Property sAutoCalcBBF As String
    Public Property sPrintCoRegNo As String
    Public Property sDisplayCurrencySymbol As String
    Public Property sDocumentCurrencySymbol As String
    Public Property sCanConsolidateCompany As String
    Public Property sConsolidationPassword As String
    Public Property sIncludeOnlyOnCheques As String
    Public Property iCompanyYearEstablished As Short
    Public Property iCompanyStatus As Short
    Public Property iCompanyType As Short
    Public Property iSOWarningPrintBatchExceeds As Short
    Public Property iPOWarningPrintBatchExceeds As Short
    Public Property sSOWarningPrintBatchExceeds As String
    Public Property sPOWarningPrintBatchExceeds As String
    Public Property sSLWarningDuplicateRef As String
    Public Property sPLWarningDuplicateRef As String
    Public Property sCBWarningDuplicateRef As String
    Public Property sChargeLatePaymentFee As String
    Public Property lLatePaymentFeeAcct As Integer
    Public Property iCreditControlDaysHighRisk As Short
    Public Property iCreditControlDaysMediumRisk As Short
    Public Property iCreditControlDaysFollowup As Short
    Public Property sCreditControlShowInactive As String
    Public Property sDocEmailAddrCCM As String
    Public Property sDocEmailAddrRem As String
    Public Property lNextVarNoteNum As Integer
    Public Property sExtNotesRebuildAttempted As String
    Public Property sSepaActivated As String
    Public Property sUseFCTrnRate As String
    Public Property sInvertNonEuroRate As String
    Public Property sUnusedSpace As String

    ''' <summary>
    ''' Returns this same instance typed as BtrieveRecord, not a copy. Writes made after casting
    ''' back with DirectCast(rec.Data, MTACENTRecord) land on this record. Without the cast, only
    ''' the base class members are reachable.
    ''' </summary>
    Public ReadOnly Property Data() As BtrieveRecord
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Passes on the base class's RecordLength unchanged. It adds no computation of its own, so the
    ''' value depends wholly on how the base measures the record.
    ''' </summary>
    Public ReadOnly Property Length() As Integer
        Get
            Return RecordLength
        End Get
    End Property

End Class
