''' <summary>
''' Contract for a handle onto a table with one key, key 0, built from sUserName alone;
''' SearchByUserName takes the same single string. Most fields are strings, and the rest are Short
''' or Integer. The exceptions are dLastLogin and dblRSSLatestNewsItemTime, which are Double, while
''' the dMy date fields are Integer. sExcelIntegrationAllowed is an indexed property, so each read
''' or write needs an Integer argument. Open requires only DataPath and defaults the rest. Every
''' Find function defaults LockType to btrLock.None. InsertFromSimilarTable accepts only the
''' concrete MTAUPF1 class, and results come back as Boolean or Integer.
''' </summary>
Public Interface IMTAUPF1
    ReadOnly Property TableName() As String
    Property sUserName() As String
    Property sFullName() As String
    Property sPassword() As String
    Property sAccess() As String
    Property sEdit() As String
    Property dLastLogin() As Double
    Property sEnterPass() As String
    Property sLoggedIn() As String
    Property sSPVRights() As String
    Property sShowToolBar() As String

    Property iPositionDDCursor() As Short

    Property sSDK() As String
    Property sUseColourScheme() As String
    Property lColourSchemeID() As Integer
    Property iShowPref() As Short
    Property sShowScreenSizeWarning() As String
    Property sShowColourDepthWarning() As String
    Property sShowRelNotes() As String
    Property sAllowSearch() As String
    Property sEditOrders() As String
    Property sAllowCustomLookups() As String
    Property lTB3BackColour() As Integer
    Property sLocked() As String
    Property sPwdReqd() As String
    Property sUseDefaultPrinter() As String
    Property sAllowClearUserLogin() As String
    Property sShowDashboardOnLogin() As String
    Property sVATReturnUIStyle() As String
    Property sEnableIntellisense() As String
    Property sBackupReminder() As String
    Property lLoginAttempts() As Integer
    Property sShowToolIconsInMenu() As String
    Property sRSSCheckFeed() As String
    Property iRSSFilterFlags() As Short
    Property lRSSLastItemID() As Integer
    Property dblRSSLatestNewsItemTime() As Double
    Property lRSSCheckIntervalID() As Integer
    Property sShowRSSOnStartup() As String
    Property sHomePostcode() As String
    Property sLastPostcode() As String
    Property sEnableProtx() As String
    Property iPasswordStrength() As Short
    Property sRemindToDoStatus() As String
    Property sRemindSalesInv() As String
    Property sRemindPurchInv() As String
    Property sRemindRecurSLTrn() As String
    Property iRemindToDoDays() As Short
    Property iRemindSalesDays() As Short
    Property iRemindPurchDays() As Short
    Property iRemindRecurSLDays() As Short
    Property iRemindRecurPLDays() As Short
    Property iRemindRecurNLDays() As Short
    Property sRemindRecurPLTrn() As String
    Property sRemindRecurNLTrn() As String
    Property sHideEmptyReminderGroups() As String
    Property sShowRemindersOnStartup() As String
    Property sIsPasswordEncrypted() As String

    Property sExcelIntegrationLoggedIn() As String

    Property sExcelIntegrationAllowed(x As Integer) As String

    Property sRememberSaveToDisk() As String
    Property sSaveToDiskFolder() As String
    Property sRemindRecurCBTrn() As String
    Property sRemindRecurSOTrn() As String
    Property sRemindOutstandingPO() As String
    Property sRemindCCMFollowups() As String
    Property sByteAlign() As String
    Property iRemindRecurCBDays() As Short
    Property iRemindRecurSODays() As Short
    Property iRemindOutstandingPODays() As Short
    Property iRemindCCMFollowupDays() As Short
    Property iStationeryOffsetX() As Short
    Property iStationeryOffsetY() As Short
    Property sCurrentWorkstationName() As String
    Property sMySetNLDate() As String
    Property sMySetSLDate() As String
    Property sMySetPLDate() As String
    Property sMySetCBDate() As String
    Property dMyNLDate() As Integer
    Property dMySLDate() As Integer
    Property dMyPLDate() As Integer
    Property dMyCBDate() As Integer
    Property sUseMyDates() As String
    Property sAllowOverrideCreditStop() As String
    Property sDefaultReminderSortMethod() As String
    Property sShowKeyboardShortcuts() As String
    Property sOfferMigrationFromFirstHelp() As String
    Property sLaunchDRANOVANNav() As String
    Property sUseOwnMAPISettings() As String
    Property sEmailDisableResolveName() As String
    Property sVATRatesWarning() As String
    Property sCCMCustomerSortOrder() As String
    Property sHasSphinxKey() As String
    Property sSphinxKey() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAUPF1
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As TASDBFile.btrOpen = TASDBFile.btrOpen.Normal, Optional ByVal TrxID As TASDBFile.eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    ReadOnly Property Count() As Integer
    Function Close() As Boolean
    Sub SearchByKey0(ByVal sUserName As String)
    Sub SearchByUserName(ByVal sUserName As String)
    Sub PopulateKey0()
    ReadOnly Property Length() As Integer
    Function FindExact(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function Update() As Boolean

	Function Insert() As Boolean
	Function InsertFromSimilarTable(Table As MTAUPF1) As Boolean
	Function Zap() As Boolean
	Function CRC() As Integer
	Function ReIndex() As Boolean

End Interface
