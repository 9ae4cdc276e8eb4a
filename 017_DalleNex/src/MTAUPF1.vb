''' <summary>
''' Wraps one user's preference and permission record, keyed by user name. Field properties read and
''' write moDal, which is re-read from moTb.CurrentTable after every Find and Insert so it always
''' matches moTb's current record.
''' </summary>
Public Class MTAUPF1
    Implements IMTAUPF1
 
    ''' <summary>
    ''' The table object behind every file-level call here: Open, Close, the searches, every Find,
    ''' Update, Insert, Zap, Count, Length and TableName all pass through to it. It is assigned only
    ''' in New and never reassigned, so one wrapper stays bound to one DAL object for its whole
    ''' life, and moDal is always taken from this object's CurrentTable.
    ''' </summary>
    Private moTb As DalleNex.DAL.MTAUPF1    'Preferred Data Object
    ''' <summary>
    ''' Friend so that Clone and InsertFromSimilarTable can reach another instance's record within
    ''' the assembly.
    ''' </summary>
    Friend moDal As DalleNex.DAL.Table.MTAUPF1


    ''' <summary>
    ''' No file is opened here. Construction only builds the DAL object and takes its current table,
    ''' so the properties are usable at once but hold whatever a freshly built CurrentTable contains
    ''' until a Find or Insert loads a record.
    ''' </summary>
    Public Sub New()
        Try
            ' moTb must exist before the next statement runs, because moDal is read from
            ' moTb.CurrentTable and would otherwise have no source.
            moTb = New DalleNex.DAL.MTAUPF1
            ' DirectCast throws InvalidCastException if CurrentTable is not a DAL.Table.MTAUPF1,
            ' so a mismatched DAL class fails at construction.
            moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAUPF1)
        Catch ex As Exception
            ' Any exception from building moTb or from the cast reaches the caller, so a failed
            ' construction returns no half-built instance.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Unless noted, the properties below pass straight through to moDal. Setters change only the
    ''' in-memory record and make no call on moTb.
    ''' </summary>
    Public Property sUserName As String Implements IMTAUPF1.sUserName
        Get
            ' Reads the name from the loaded record. A setter call on this property just before
            ' PasswordIsValid changes which name that check uses.
            Return moDal.sUserName
        End Get
        Set(ByVal Value As String)
            ' Changing the name here does not move moTb to another record. To look a user up, pass
            ' the name to SearchByUserName or SearchByKey0 and then call a Find method.
            moDal.sUserName = Value
        End Set
    End Property

    ''' <summary>
    ''' Like every plain property below, this does no trimming, padding or validation. The value is
    ''' stored and returned exactly as moDal holds it.
    ''' </summary>
    Public Property sFullName As String Implements IMTAUPF1.sFullName
        Get
            Return moDal.sFullName
        End Get
        Set(ByVal Value As String)
            moDal.sFullName = Value
        End Set
    End Property

    ''' <summary>
    ''' Both accessors always throw AccessViolationException, including when reached through
    ''' IMTAUPF1. The stored password can be neither read nor assigned through this wrapper, and
    ''' Clone and Insert never go through this property.
    ''' </summary>
    Public Property sPassword As String Implements IMTAUPF1.sPassword
        Get
            Throw New AccessViolationException("The password cannot be read.")
        End Get
        Set(ByVal Value As String)
            Throw New AccessViolationException("The password cannot be set directly.")
        End Set
    End Property

    ''' <summary>
    ''' Not part of IMTAUPF1, so callers need the concrete MTAUPF1 type. The candidate is checked
    ''' together with the sUserName of the record currently in moDal. Search and Find the user's
    ''' record first, or the check runs against whatever record was last loaded.
    ''' </summary>
    Public Function PasswordIsValid(ByVal Password As String) As Boolean
        ' Both values go to moDal.IsPasswordValid and its Boolean comes back unchanged. This
        ' wrapper updates no field on either outcome.
        Return moDal.IsPasswordValid(Password, sUserName)
    End Function

    ''' <summary>
    ''' This class never interprets sAccess, sEdit or the other permission strings. Any permission
    ''' decision built on them is made by the caller after reading them.
    ''' </summary>
    Public Property sAccess As String Implements IMTAUPF1.sAccess
        Get
            Return moDal.sAccess
        End Get
        Set(ByVal Value As String)
            moDal.sAccess = Value
        End Set
    End Property

    Public Property sEdit As String Implements IMTAUPF1.sEdit
        Get
            Return moDal.sEdit
        End Get
        Set(ByVal Value As String)
            moDal.sEdit = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as Double and returned without conversion, so whatever date or time encoding the
    ''' caller writes is what later readers get back.
    ''' </summary>
    Public Property dLastLogin As Double Implements IMTAUPF1.dLastLogin
        Get
            Return moDal.dLastLogin
        End Get
        Set(ByVal Value As Double)
            moDal.dLastLogin = Value
        End Set
    End Property

    Public Property sEnterPass As String Implements IMTAUPF1.sEnterPass
        Get
            Return moDal.sEnterPass
        End Get
        Set(ByVal Value As String)
            moDal.sEnterPass = Value
        End Set
    End Property

    ''' <summary>
    ''' No method here sets this flag. PasswordIsValid leaves it untouched, so a caller that tracks
    ''' logins must set it and then call Update.
    ''' </summary>
    Public Property sLoggedIn As String Implements IMTAUPF1.sLoggedIn
        Get
            Return moDal.sLoggedIn
        End Get
        Set(ByVal Value As String)
            moDal.sLoggedIn = Value
        End Set
    End Property

    Public Property sSPVRights As String Implements IMTAUPF1.sSPVRights
        Get
            Return moDal.sSPVRights
        End Get
        Set(ByVal Value As String)
            moDal.sSPVRights = Value
        End Set
    End Property

    Public Property sShowToolBar As String Implements IMTAUPF1.sShowToolBar
        Get
            Return moDal.sShowToolBar
        End Get
        Set(ByVal Value As String)
            moDal.sShowToolBar = Value
        End Set
    End Property

    Public Property iPositionDDCursor As Short Implements IMTAUPF1.iPositionDDCursor
        Get
            Return moDal.iPositionDDCursor
        End Get
        Set(ByVal Value As Short)
            moDal.iPositionDDCursor = Value
        End Set
    End Property

    Public Property sSDK As String Implements IMTAUPF1.sSDK
        Get
            Return moDal.sSDK
        End Get
        Set(ByVal Value As String)
            moDal.sSDK = Value
        End Set
    End Property

    Public Property sUseColourScheme As String Implements IMTAUPF1.sUseColourScheme
        Get
            Return moDal.sUseColourScheme
        End Get
        Set(ByVal Value As String)
            moDal.sUseColourScheme = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing links this ID to sUseColourScheme. Setting either one leaves the other unchanged.
    ''' </summary>
    Public Property lColourSchemeID As Integer Implements IMTAUPF1.lColourSchemeID
        Get
            Return moDal.lColourSchemeID
        End Get
        Set(ByVal Value As Integer)
            moDal.lColourSchemeID = Value
        End Set
    End Property

    Public Property iShowPref As Short Implements IMTAUPF1.iShowPref
        Get
            Return moDal.iShowPref
        End Get
        Set(ByVal Value As Short)
            moDal.iShowPref = Value
        End Set
    End Property

    Public Property sShowScreenSizeWarning As String Implements IMTAUPF1.sShowScreenSizeWarning
        Get
            Return moDal.sShowScreenSizeWarning
        End Get
        Set(ByVal Value As String)
            moDal.sShowScreenSizeWarning = Value
        End Set
    End Property

    Public Property sShowColourDepthWarning As String Implements IMTAUPF1.sShowColourDepthWarning
        Get
            Return moDal.sShowColourDepthWarning
        End Get
        Set(ByVal Value As String)
            moDal.sShowColourDepthWarning = Value
        End Set
    End Property

    Public Property sShowRelNotes As String Implements IMTAUPF1.sShowRelNotes
        Get
            Return moDal.sShowRelNotes
        End Get
        Set(ByVal Value As String)
            moDal.sShowRelNotes = Value
        End Set
    End Property

    Public Property sAllowSearch As String Implements IMTAUPF1.sAllowSearch
        Get
            Return moDal.sAllowSearch
        End Get
        Set(ByVal Value As String)
            moDal.sAllowSearch = Value
        End Set
    End Property

    Public Property sEditOrders As String Implements IMTAUPF1.sEditOrders
        Get
            Return moDal.sEditOrders
        End Get
        Set(ByVal Value As String)
            moDal.sEditOrders = Value
        End Set
    End Property

    Public Property sAllowCustomLookups As String Implements IMTAUPF1.sAllowCustomLookups
        Get
            Return moDal.sAllowCustomLookups
        End Get
        Set(ByVal Value As String)
            moDal.sAllowCustomLookups = Value
        End Set
    End Property

    Public Property lTB3BackColour As Integer Implements IMTAUPF1.lTB3BackColour
        Get
            Return moDal.lTB3BackColour
        End Get
        Set(ByVal Value As Integer)
            moDal.lTB3BackColour = Value
        End Set
    End Property

    ''' <summary>
    ''' No method in this wrapper checks this flag before a Find, PasswordIsValid, Update or Insert.
    ''' Acting on a locked record is left to the caller.
    ''' </summary>
    Public Property sLocked As String Implements IMTAUPF1.sLocked
        Get
            Return moDal.sLocked
        End Get
        Set(ByVal Value As String)
            moDal.sLocked = Value
        End Set
    End Property

    ''' <summary>
    ''' PasswordIsValid does not pass this flag to IsPasswordValid, and no other member here reads
    ''' it.
    ''' </summary>
    Public Property sPwdReqd As String Implements IMTAUPF1.sPwdReqd
        Get
            Return moDal.sPwdReqd
        End Get
        Set(ByVal Value As String)
            moDal.sPwdReqd = Value
        End Set
    End Property

    Public Property sUseDefaultPrinter As String Implements IMTAUPF1.sUseDefaultPrinter
        Get
            Return moDal.sUseDefaultPrinter
        End Get
        Set(ByVal Value As String)
            moDal.sUseDefaultPrinter = Value
        End Set
    End Property

    Public Property sAllowClearUserLogin As String Implements IMTAUPF1.sAllowClearUserLogin
        Get
            Return moDal.sAllowClearUserLogin
        End Get
        Set(ByVal Value As String)
            moDal.sAllowClearUserLogin = Value
        End Set
    End Property

    ''' <summary>
    ''' Indexed and not part of IMTAUPF1, so it is reachable only through the concrete type. The
    ''' valid range of x is whatever moDal.sPrinterName accepts.
    ''' </summary>
    Public Property sPrinterName(ByVal x As Integer) As String
        Get
            ' x reaches moDal unchanged, so an out-of-range index fails in moDal, not here.
            Return moDal.sPrinterName(x)
        End Get
        Set(ByVal Value As String)
            moDal.sPrinterName(x) = Value
        End Set
    End Property

    Public Property sShowDashboardOnLogin As String Implements IMTAUPF1.sShowDashboardOnLogin
        Get
            Return moDal.sShowDashboardOnLogin
        End Get
        Set(ByVal Value As String)
            moDal.sShowDashboardOnLogin = Value
        End Set
    End Property

    Public Property sVATReturnUIStyle As String Implements IMTAUPF1.sVATReturnUIStyle
        Get
            Return moDal.sVATReturnUIStyle
        End Get
        Set(ByVal Value As String)
            moDal.sVATReturnUIStyle = Value
        End Set
    End Property

    Public Property sEnableIntellisense As String Implements IMTAUPF1.sEnableIntellisense
        Get
            Return moDal.sEnableIntellisense
        End Get
        Set(ByVal Value As String)
            moDal.sEnableIntellisense = Value
        End Set
    End Property

    Public Property sBackupReminder As String Implements IMTAUPF1.sBackupReminder
        Get
            Return moDal.sBackupReminder
        End Get
        Set(ByVal Value As String)
            moDal.sBackupReminder = Value
        End Set
    End Property

    ''' <summary>
    ''' A plain stored count. No method in this wrapper changes it, including PasswordIsValid, so
    ''' any counting of attempts is left to the caller.
    ''' </summary>
    Public Property lLoginAttempts As Integer Implements IMTAUPF1.lLoginAttempts
        Get
            Return moDal.lLoginAttempts
        End Get
        Set(ByVal Value As Integer)
            moDal.lLoginAttempts = Value
        End Set
    End Property

    Public Property sShowToolIconsInMenu As String Implements IMTAUPF1.sShowToolIconsInMenu
        Get
            Return moDal.sShowToolIconsInMenu
        End Get
        Set(ByVal Value As String)
            moDal.sShowToolIconsInMenu = Value
        End Set
    End Property

    Public Property sRSSCheckFeed As String Implements IMTAUPF1.sRSSCheckFeed
        Get
            Return moDal.sRSSCheckFeed
        End Get
        Set(ByVal Value As String)
            moDal.sRSSCheckFeed = Value
        End Set
    End Property

    ''' <summary>
    ''' Short field. Values outside -32,768 to 32,767 overflow when converted from a wider type. The
    ''' same limit applies to every Short property here, such as the reminder day counts.
    ''' </summary>
    Public Property iRSSFilterFlags As Short Implements IMTAUPF1.iRSSFilterFlags
        Get
            Return moDal.iRSSFilterFlags
        End Get
        Set(ByVal Value As Short)
            moDal.iRSSFilterFlags = Value
        End Set
    End Property

    Public Property lRSSLastItemID As Integer Implements IMTAUPF1.lRSSLastItemID
        Get
            Return moDal.lRSSLastItemID
        End Get
        Set(ByVal Value As Integer)
            moDal.lRSSLastItemID = Value
        End Set
    End Property

    ''' <summary>
    ''' A Double like dLastLogin. The wrapper does not compare it with lRSSLastItemID or keep the
    ''' two in step.
    ''' </summary>
    Public Property dblRSSLatestNewsItemTime As Double Implements IMTAUPF1.dblRSSLatestNewsItemTime
        Get
            Return moDal.dblRSSLatestNewsItemTime
        End Get
        Set(ByVal Value As Double)
            moDal.dblRSSLatestNewsItemTime = Value
        End Set
    End Property

    Public Property lRSSCheckIntervalID As Integer Implements IMTAUPF1.lRSSCheckIntervalID
        Get
            Return moDal.lRSSCheckIntervalID
        End Get
        Set(ByVal Value As Integer)
            moDal.lRSSCheckIntervalID = Value
        End Set
    End Property

    Public Property sShowRSSOnStartup As String Implements IMTAUPF1.sShowRSSOnStartup
        Get
            Return moDal.sShowRSSOnStartup
        End Get
        Set(ByVal Value As String)
            moDal.sShowRSSOnStartup = Value
        End Set
    End Property

    Public Property sHomePostcode As String Implements IMTAUPF1.sHomePostcode
        Get
            Return moDal.sHomePostcode
        End Get
        Set(ByVal Value As String)
            moDal.sHomePostcode = Value
        End Set
    End Property

    Public Property sLastPostcode As String Implements IMTAUPF1.sLastPostcode
        Get
            Return moDal.sLastPostcode
        End Get
        Set(ByVal Value As String)
            moDal.sLastPostcode = Value
        End Set
    End Property

    Public Property sEnableProtx As String Implements IMTAUPF1.sEnableProtx
        Get
            Return moDal.sEnableProtx
        End Get
        Set(ByVal Value As String)
            moDal.sEnableProtx = Value
        End Set
    End Property

    ''' <summary>
    ''' PasswordIsValid does not pass this value on. Any strength rule built on it runs outside this
    ''' wrapper.
    ''' </summary>
    Public Property iPasswordStrength As Short Implements IMTAUPF1.iPasswordStrength
        Get
            Return moDal.iPasswordStrength
        End Get
        Set(ByVal Value As Short)
            moDal.iPasswordStrength = Value
        End Set
    End Property

    Public Property sRemindToDoStatus As String Implements IMTAUPF1.sRemindToDoStatus
        Get
            Return moDal.sRemindToDoStatus
        End Get
        Set(ByVal Value As String)
            moDal.sRemindToDoStatus = Value
        End Set
    End Property

    Public Property sRemindSalesInv As String Implements IMTAUPF1.sRemindSalesInv
        Get
            Return moDal.sRemindSalesInv
        End Get
        Set(ByVal Value As String)
            moDal.sRemindSalesInv = Value
        End Set
    End Property

    Public Property sRemindPurchInv As String Implements IMTAUPF1.sRemindPurchInv
        Get
            Return moDal.sRemindPurchInv
        End Get
        Set(ByVal Value As String)
            moDal.sRemindPurchInv = Value
        End Set
    End Property

    Public Property sRemindRecurSLTrn As String Implements IMTAUPF1.sRemindRecurSLTrn
        Get
            Return moDal.sRemindRecurSLTrn
        End Get
        Set(ByVal Value As String)
            moDal.sRemindRecurSLTrn = Value
        End Set
    End Property

    ''' <summary>
    ''' Day counts are Short. For example, 40000 cannot be stored and overflows on conversion from
    ''' Integer.
    ''' </summary>
    Public Property iRemindToDoDays As Short Implements IMTAUPF1.iRemindToDoDays
        Get
            Return moDal.iRemindToDoDays
        End Get
        Set(ByVal Value As Short)
            moDal.iRemindToDoDays = Value
        End Set
    End Property

    Public Property iRemindSalesDays As Short Implements IMTAUPF1.iRemindSalesDays
        Get
            Return moDal.iRemindSalesDays
        End Get
        Set(ByVal Value As Short)
            moDal.iRemindSalesDays = Value
        End Set
    End Property

    Public Property iRemindPurchDays As Short Implements IMTAUPF1.iRemindPurchDays
        Get
            Return moDal.iRemindPurchDays
        End Get
        Set(ByVal Value As Short)
            moDal.iRemindPurchDays = Value
        End Set
    End Property

    Public Property iRemindRecurSLDays As Short Implements IMTAUPF1.iRemindRecurSLDays
        Get
            Return moDal.iRemindRecurSLDays
        End Get
        Set(ByVal Value As Short)
            moDal.iRemindRecurSLDays = Value
        End Set
    End Property

    Public Property iRemindRecurPLDays As Short Implements IMTAUPF1.iRemindRecurPLDays
        Get
            Return moDal.iRemindRecurPLDays
        End Get
        Set(ByVal Value As Short)
            moDal.iRemindRecurPLDays = Value
        End Set
    End Property

    Public Property iRemindRecurNLDays As Short Implements IMTAUPF1.iRemindRecurNLDays
        Get
            Return moDal.iRemindRecurNLDays
        End Get
        Set(ByVal Value As Short)
            moDal.iRemindRecurNLDays = Value
        End Set
    End Property

    Public Property sRemindRecurPLTrn As String Implements IMTAUPF1.sRemindRecurPLTrn
        Get
            Return moDal.sRemindRecurPLTrn
        End Get
        Set(ByVal Value As String)
            moDal.sRemindRecurPLTrn = Value
        End Set
    End Property

    Public Property sRemindRecurNLTrn As String Implements IMTAUPF1.sRemindRecurNLTrn
        Get
            Return moDal.sRemindRecurNLTrn
        End Get
        Set(ByVal Value As String)
            moDal.sRemindRecurNLTrn = Value
        End Set
    End Property

    Public Property sHideEmptyReminderGroups As String Implements IMTAUPF1.sHideEmptyReminderGroups
        Get
            Return moDal.sHideEmptyReminderGroups
        End Get
        Set(ByVal Value As String)
            moDal.sHideEmptyReminderGroups = Value
        End Set
    End Property

    Public Property sShowRemindersOnStartup As String Implements IMTAUPF1.sShowRemindersOnStartup
        Get
            Return moDal.sShowRemindersOnStartup
        End Get
        Set(ByVal Value As String)
            moDal.sShowRemindersOnStartup = Value
        End Set
    End Property

    ''' <summary>
    ''' Returned and set as a plain string. PasswordIsValid does not pass it to IsPasswordValid, so
    ''' this wrapper does not branch on it.
    ''' </summary>
    Public Property sIsPasswordEncrypted As String Implements IMTAUPF1.sIsPasswordEncrypted
        Get
            Return moDal.sIsPasswordEncrypted
        End Get
        Set(ByVal Value As String)
            moDal.sIsPasswordEncrypted = Value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sLoggedIn. Setting one leaves the other unchanged.
    ''' </summary>
    Public Property sExcelIntegrationLoggedIn As String Implements IMTAUPF1.sExcelIntegrationLoggedIn
        Get
            Return moDal.sExcelIntegrationLoggedIn
        End Get
        Set(ByVal Value As String)
            moDal.sExcelIntegrationLoggedIn = Value
        End Set
    End Property

    ''' <summary>
    ''' Indexed like sPrinterName, but exposed through IMTAUPF1. The range of x is whatever
    ''' moDal.sExcelIntegrationAllowed accepts.
    ''' </summary>
    Public Property sExcelIntegrationAllowed(ByVal x As Integer) As String Implements IMTAUPF1.sExcelIntegrationAllowed
        Get
            ' x is passed straight to moDal. Through IMTAUPF1 this is the only indexed member,
            ' because sPrinterName is reachable only on the concrete type.
            Return moDal.sExcelIntegrationAllowed(x)
        End Get
        Set(ByVal Value As String)
            moDal.sExcelIntegrationAllowed(x) = Value
        End Set
    End Property

    Public Property sRememberSaveToDisk As String Implements IMTAUPF1.sRememberSaveToDisk
        Get
            Return moDal.sRememberSaveToDisk
        End Get
        Set(ByVal Value As String)
            moDal.sRememberSaveToDisk = Value
        End Set
    End Property

    Public Property sSaveToDiskFolder As String Implements IMTAUPF1.sSaveToDiskFolder
        Get
            Return moDal.sSaveToDiskFolder
        End Get
        Set(ByVal Value As String)
            moDal.sSaveToDiskFolder = Value
        End Set
    End Property

    Public Property sRemindRecurCBTrn As String Implements IMTAUPF1.sRemindRecurCBTrn
        Get
            Return moDal.sRemindRecurCBTrn
        End Get
        Set(ByVal Value As String)
            moDal.sRemindRecurCBTrn = Value
        End Set
    End Property

    Public Property sRemindRecurSOTrn As String Implements IMTAUPF1.sRemindRecurSOTrn
        Get
            Return moDal.sRemindRecurSOTrn
        End Get
        Set(ByVal Value As String)
            moDal.sRemindRecurSOTrn = Value
        End Set
    End Property

    Public Property sRemindOutstandingPO As String Implements IMTAUPF1.sRemindOutstandingPO
        Get
            Return moDal.sRemindOutstandingPO
        End Get
        Set(ByVal Value As String)
            moDal.sRemindOutstandingPO = Value
        End Set
    End Property

    Public Property sRemindCCMFollowups As String Implements IMTAUPF1.sRemindCCMFollowups
        Get
            Return moDal.sRemindCCMFollowups
        End Get
        Set(ByVal Value As String)
            moDal.sRemindCCMFollowups = Value
        End Set
    End Property

    Public Property sByteAlign As String Implements IMTAUPF1.sByteAlign
        Get
            Return moDal.sByteAlign
        End Get
        Set(ByVal Value As String)
            moDal.sByteAlign = Value
        End Set
    End Property

    Public Property iRemindRecurCBDays As Short Implements IMTAUPF1.iRemindRecurCBDays
        Get
            Return moDal.iRemindRecurCBDays
        End Get
        Set(ByVal Value As Short)
            moDal.iRemindRecurCBDays = Value
        End Set
    End Property

    Public Property iRemindRecurSODays As Short Implements IMTAUPF1.iRemindRecurSODays
        Get
            Return moDal.iRemindRecurSODays
        End Get
        Set(ByVal Value As Short)
            moDal.iRemindRecurSODays = Value
        End Set
    End Property

    Public Property iRemindOutstandingPODays As Short Implements IMTAUPF1.iRemindOutstandingPODays
        Get
            Return moDal.iRemindOutstandingPODays
        End Get
        Set(ByVal Value As Short)
            moDal.iRemindOutstandingPODays = Value
        End Set
    End Property

    Public Property iRemindCCMFollowupDays As Short Implements IMTAUPF1.iRemindCCMFollowupDays
        Get
            Return moDal.iRemindCCMFollowupDays
        End Get
        Set(ByVal Value As Short)
            moDal.iRemindCCMFollowupDays = Value
        End Set
    End Property

    ''' <summary>
    ''' Being Short, both offsets can hold negative values such as -5. The wrapper applies no range
    ''' beyond the type.
    ''' </summary>
    Public Property iStationeryOffsetX As Short Implements IMTAUPF1.iStationeryOffsetX
        Get
            Return moDal.iStationeryOffsetX
        End Get
        Set(ByVal Value As Short)
            moDal.iStationeryOffsetX = Value
        End Set
    End Property

    Public Property iStationeryOffsetY As Short Implements IMTAUPF1.iStationeryOffsetY
        Get
            Return moDal.iStationeryOffsetY
        End Get
        Set(ByVal Value As Short)
            moDal.iStationeryOffsetY = Value
        End Set
    End Property

    Public Property sCurrentWorkstationName As String Implements IMTAUPF1.sCurrentWorkstationName
        Get
            Return moDal.sCurrentWorkstationName
        End Get
        Set(ByVal Value As String)
            moDal.sCurrentWorkstationName = Value
        End Set
    End Property

    Public Property sMySetNLDate As String Implements IMTAUPF1.sMySetNLDate
        Get
            Return moDal.sMySetNLDate
        End Get
        Set(ByVal Value As String)
            moDal.sMySetNLDate = Value
        End Set
    End Property

    Public Property sMySetSLDate As String Implements IMTAUPF1.sMySetSLDate
        Get
            Return moDal.sMySetSLDate
        End Get
        Set(ByVal Value As String)
            moDal.sMySetSLDate = Value
        End Set
    End Property

    Public Property sMySetPLDate As String Implements IMTAUPF1.sMySetPLDate
        Get
            Return moDal.sMySetPLDate
        End Get
        Set(ByVal Value As String)
            moDal.sMySetPLDate = Value
        End Set
    End Property

    Public Property sMySetCBDate As String Implements IMTAUPF1.sMySetCBDate
        Get
            Return moDal.sMySetCBDate
        End Get
        Set(ByVal Value As String)
            moDal.sMySetCBDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike dLastLogin, these four d-prefixed values are Integer. Their matching sMySet strings
    ''' are separate fields, and this class keeps no link between a string and its number.
    ''' </summary>
    Public Property dMyNLDate As Integer Implements IMTAUPF1.dMyNLDate
        Get
            Return moDal.dMyNLDate
        End Get
        Set(ByVal Value As Integer)
            moDal.dMyNLDate = Value
        End Set
    End Property

    Public Property dMySLDate As Integer Implements IMTAUPF1.dMySLDate
        Get
            Return moDal.dMySLDate
        End Get
        Set(ByVal Value As Integer)
            moDal.dMySLDate = Value
        End Set
    End Property

    Public Property dMyPLDate As Integer Implements IMTAUPF1.dMyPLDate
        Get
            Return moDal.dMyPLDate
        End Get
        Set(ByVal Value As Integer)
            moDal.dMyPLDate = Value
        End Set
    End Property

    Public Property dMyCBDate As Integer Implements IMTAUPF1.dMyCBDate
        Get
            Return moDal.dMyCBDate
        End Get
        Set(ByVal Value As Integer)
            moDal.dMyCBDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing in this class reads this flag. The four dMy date values are returned the same
    ''' whether it is set or not.
    ''' </summary>
    Public Property sUseMyDates As String Implements IMTAUPF1.sUseMyDates
        Get
            Return moDal.sUseMyDates
        End Get
        Set(ByVal Value As String)
            moDal.sUseMyDates = Value
        End Set
    End Property

    Public Property sAllowOverrideCreditStop As String Implements IMTAUPF1.sAllowOverrideCreditStop
        Get
            Return moDal.sAllowOverrideCreditStop
        End Get
        Set(ByVal Value As String)
            moDal.sAllowOverrideCreditStop = Value
        End Set
    End Property

    Public Property sDefaultReminderSortMethod As String Implements IMTAUPF1.sDefaultReminderSortMethod
        Get
            Return moDal.sDefaultReminderSortMethod
        End Get
        Set(ByVal Value As String)
            moDal.sDefaultReminderSortMethod = Value
        End Set
    End Property

    Public Property sShowKeyboardShortcuts As String Implements IMTAUPF1.sShowKeyboardShortcuts
        Get
            Return moDal.sShowKeyboardShortcuts
        End Get
        Set(ByVal Value As String)
            moDal.sShowKeyboardShortcuts = Value
        End Set
    End Property

    Public Property sOfferMigrationFromFirstHelp As String Implements IMTAUPF1.sOfferMigrationFromFirstHelp
        Get
            Return moDal.sOfferMigrationFromFirstHelp
        End Get
        Set(ByVal Value As String)
            moDal.sOfferMigrationFromFirstHelp = Value
        End Set
    End Property

    Public Property sLaunchDRANOVANNav As String Implements IMTAUPF1.sLaunchDRANOVANNav
        Get
            Return moDal.sLaunchDRANOVANNav
        End Get
        Set(ByVal Value As String)
            moDal.sLaunchDRANOVANNav = Value
        End Set
    End Property

    Public Property sUseOwnMAPISettings As String Implements IMTAUPF1.sUseOwnMAPISettings
        Get
            Return moDal.sUseOwnMAPISettings
        End Get
        Set(ByVal Value As String)
            moDal.sUseOwnMAPISettings = Value
        End Set
    End Property

    Public Property sEmailDisableResolveName As String Implements IMTAUPF1.sEmailDisableResolveName
        Get
            Return moDal.sEmailDisableResolveName
        End Get
        Set(ByVal Value As String)
            moDal.sEmailDisableResolveName = Value
        End Set
    End Property

    Public Property sVATRatesWarning As String Implements IMTAUPF1.sVATRatesWarning
        Get
            Return moDal.sVATRatesWarning
        End Get
        Set(ByVal Value As String)
            moDal.sVATRatesWarning = Value
        End Set
    End Property

    Public Property sCCMCustomerSortOrder As String Implements IMTAUPF1.sCCMCustomerSortOrder
        Get
            Return moDal.sCCMCustomerSortOrder
        End Get
        Set(ByVal Value As String)
            moDal.sCCMCustomerSortOrder = Value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sSphinxKey. Setting the key does not update this flag, and clearing the flag
    ''' does not clear the key.
    ''' </summary>
    Public Property sHasSphinxKey As String Implements IMTAUPF1.sHasSphinxKey
        Get
            Return moDal.sHasSphinxKey
        End Get
        Set(ByVal Value As String)
            moDal.sHasSphinxKey = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike sPassword, this getter returns the stored value directly.
    ''' </summary>
    Public Property sSphinxKey As String Implements IMTAUPF1.sSphinxKey
        Get
            Return moDal.sSphinxKey
        End Get
        Set(ByVal Value As String)
            moDal.sSphinxKey = Value
        End Set
    End Property

   ''' <summary>
   ''' moTb.Length is the same value the Length property returns, so this compares that value with
   ''' the layout length moDal computes.
   ''' </summary>
   Public Function RecordLengthIsValid() As Boolean Implements IMTAUPF1.RecordLengthIsValid
        ' True only when moTb.Length equals the length computed from the table layout. For
        ' example, 600 against 600 gives True, and any difference gives False.
        Return moTb.Length = moDal.CalculateCurrentLengthOfTable
    End Function

    ''' <summary>
    ''' The Boolean results of Open, the Find methods, Update, Insert and the other calls carry no
    ''' error code. This is where a caller asks moTb for one after a False.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTAUPF1.GetLastError
        Return moTb.GetLastError
    End Function

    ''' <summary>
    ''' The result is typed IMTAUPF1, so calling PasswordIsValid or sPrinterName on it needs a cast
    ''' back to MTAUPF1.
    ''' </summary>
    Public Function Clone() As IMTAUPF1 Implements IMTAUPF1.Clone
        ' Creating the new wrapper runs the constructor above, so its moDal already exists, taken
        ' from its own moTb, before Copy is called on its buffer.
        Dim loTb As New DalleNex.MTAUPF1
        ' The new wrapper's moTb is constructed but never opened. Only the record buffer is
        ' carried across.
        loTb.moDal.moBuf.Copy(moDal.moBuf)
        Return loTb
    End Function

    ''' <summary>
    ''' Every call recomputes the value through moDal with nothing cached here, so it reflects any
    ''' setter calls made since the last Find.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAUPF1.CRC
        Return moDal.CalculateCRC
    End Function

    Public ReadOnly Property TableName() As String Implements IMTAUPF1.TableName
        Get
            Return moTb.TableName
        End Get
    End Property

    ''' <summary>
    ''' Count is taken from moTb, not from the record in moDal, so it does not change when property
    ''' setters are called.
    ''' </summary>
    Public ReadOnly Property Count() As Integer Implements IMTAUPF1.Count
        Get
            Return moTb.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTAUPF1.Length
        Get
            Return moTb.Length
        End Get
    End Property

    ''' <summary>
    ''' Passed straight to moTb. moDal is not re-read afterwards.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTAUPF1.ReIndex
        Return moTb.ReIndex
    End Function

    ''' <summary>
    ''' The defaults (empty FileName, btrOpen.Normal, eTrxIDs.eTrxNone) reach moTb.Open unchanged,
    ''' so the meaning of an empty FileName is moTb's. moDal is not refreshed here, and the
    ''' properties keep their previous values until a Find.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAUPF1.Open
        Return moTb.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTAUPF1.Close
        ' moDal is left as it is, so after Close the properties still return the last loaded
        ' values.
        Return moTb.Close
    End Function

    ''' <summary>
    ''' The parameter shadows the sUserName property, so the argument is searched, not the loaded
    ''' record's name. moDal is not refreshed here; only Find and Insert re-read moTb.CurrentTable.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sUserName As String) Implements IMTAUPF1.SearchByKey0
        ' Nothing is returned and no record is loaded into the properties. Follow with a Find
        ' method such as FindExact, which is where moDal is re-read.
        Call moTb.Search(sUserName)
    End Sub

    ''' <summary>
    ''' Same call as SearchByKey0, so the names are interchangeable.
    ''' </summary>
    Public Sub SearchByUserName(ByVal sUserName As String) Implements IMTAUPF1.SearchByUserName
        Call moTb.Search(sUserName)
    End Sub

    ''' <summary>
    ''' Uses the overload of Search that takes no argument, so no user name goes from here to moTb.
    ''' Like the other searches, it does not refresh moDal.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAUPF1.PopulateKey0
        Call moTb.Search()
    End Sub

    ''' <summary>
    ''' LockType defaults to btrLock.None and is passed to moTb unchanged. No record lock is
    ''' requested unless the caller asks for one.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUPF1.FindLessOrEqual
        Dim e As Boolean = moTb.FindLessOrEqual(LockType)
        ' Re-read after every Find so the properties follow the object moTb now holds as its
        ' current table rather than an earlier one. Every Find method below does the same and
        ' returns moTb's result unchanged.
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAUPF1)
        Return e
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUPF1.FindLessThan
        Dim e As Boolean = moTb.FindLessThan(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAUPF1)
        Return e
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUPF1.FindLast
        Dim e As Boolean = moTb.FindLast(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAUPF1)
        Return e
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUPF1.FindPrevious
        Dim e As Boolean = moTb.FindPrevious(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAUPF1)
        Return e
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUPF1.FindExact
        ' moDal is re-read even when e is False. After a failed find, the properties show whatever
        ' moTb's current table then holds.
        Dim e As Boolean = moTb.FindExact(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAUPF1)
        Return e
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUPF1.FindNext
        Dim e As Boolean = moTb.FindNext(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAUPF1)
        Return e
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUPF1.FindFirst
        Dim e As Boolean = moTb.FindFirst(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAUPF1)
        Return e
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUPF1.FindNearest
        Dim e As Boolean = moTb.FindNearest(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAUPF1)
        Return e
    End Function

    ''' <summary>
    ''' After a Find or Insert, moDal is the object moTb.CurrentTable returned, so setter calls
    ''' since then act on that object. Update takes no record argument from here.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAUPF1.Update
        ' moDal is not re-read here. The update acts on moTb's current record.
        Return moTb.Update
    End Function

   ''' <summary>
   ''' Passing Me gives moTb.Data a Clone of this wrapper's own moDal, so the record as it stands
   ''' after any setter calls is what gets inserted.
   ''' </summary>
   Public Function Insert() As Boolean Implements IMTAUPF1.Insert
        ' Goes through the same path as inserting from another instance.
        Return InsertFromSimilarTable(Me)
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As DalleNex.MTAUPF1) As Boolean Implements IMTAUPF1.InsertFromSimilarTable
        ' Table may be Me or another MTAUPF1. moTb.Data receives Table.moDal.Clone, not
        ' Table.moDal itself.
        moTb.Data = Table.moDal.Clone

        ' Data has to be assigned before this call. In the reverse order, moTb would insert
        ' whatever Data held before.
        Dim e As Boolean = moTb.Insert
        ' After the insert this wrapper shows moTb's current table, not necessarily Table's
        ' fields.
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAUPF1)
        ' e is moTb.Insert's result, returned unchanged. moDal has already been re-read whether
        ' the insert succeeded or failed.
        Return e
    End Function

    ''' <summary>
    ''' moDal is not re-read after Zap, so the properties keep returning the last loaded record.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAUPF1.Zap
        Return moTb.Zap
    End Function
    
End Class
