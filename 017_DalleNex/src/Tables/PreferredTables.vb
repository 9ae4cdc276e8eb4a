Option Strict Off
Option Explicit On

Namespace DAL

''' <summary>
''' Engine base of the DAL table engines: CurrentTable gives the record and setting Data only
''' hands one over.
''' </summary>
Public MustInherit Class PreferredTable(Of R As {BtrieveRecord, New})
    Inherits BtrieveTable(Of R)

    ''' <summary>
    ''' Key strings are forwarded in order; the first is the one the Search methods below address as
    ''' key 0.
    ''' </summary>
    Protected Sub New(ByVal tableName As String, ByVal ParamArray keys As String())
        MyBase.New(tableName, keys)
    End Sub

    ''' <summary>
    ''' Returns Buf as is; this is the only way to read the record back, since Data is write-only.
    ''' </summary>
    Public ReadOnly Property CurrentTable() As R
        Get
            Return Buf
        End Get
    End Property

    ''' <summary>
    ''' WriteOnly, so code cannot read through Data; setting it only replaces Buf, performs no
    ''' write, and accepts Nothing unchecked.
    ''' </summary>
    Public WriteOnly Property Data() As R
        Set(ByVal value As R)
            Buf = value
        End Set
    End Property

End Class

''' <summary>
''' Engine of the MTAUFONT table.
''' </summary>
Public Class MTAUFONT
    Inherits PreferredTable(Of Table.MTAUFONT)

    ''' <summary>
    ''' One composite key of five fields; inside namespace DAL the type argument Table.MTAUFONT
    ''' names the record class, which shares its simple name with this engine class.
    ''' </summary>
    Public Sub New()
        MyBase.New("MTAUFONT", "sUser,sProg,iRepNo,sType,iElement")
    End Sub

    ''' <summary>
    ''' Arguments go to SetKey(0, ...) in the order of the key string, sUser, sProg, iRepNo, sType,
    ''' iElement, typed as the record declares them; Search("U1", "P1", 3, "H", 1) gives key 0 those
    ''' five values in that order, and swapping sProg and sType still compiles since both are
    ''' String, so the order must be kept by hand.
    ''' </summary>
    Public Sub Search(ByVal sUser As String, ByVal sProg As String, ByVal iRepNo As Short, ByVal sType As String, ByVal iElement As Short)
        SetKey(0, sUser, sProg, iRepNo, sType, iElement)
    End Sub

    ''' <summary>
    ''' Passes only the key number to PopulateKey; no key values come from the caller, unlike the
    ''' five-argument overload.
    ''' </summary>
    Public Sub Search()
        PopulateKey(0)
    End Sub

End Class

''' <summary>
''' Engine of the MTAUPF1 table.
''' </summary>
Public Class MTAUPF1
    Inherits PreferredTable(Of Table.MTAUPF1)

    Public Sub New()
        MyBase.New("MTAUPF1", "sUserName")
    End Sub

    Public Sub Search(ByVal sUserName As String)
        ' Key 0 holds only sUserName, so one value fills it.
        SetKey(0, sUserName)
    End Sub

    Public Sub Search()
        ' Same pattern as MTAUFONT: PopulateKey(0) with no values from the caller.
        PopulateKey(0)
    End Sub

End Class

''' <summary>
''' Engine of the MTAV201 table.
''' </summary>
Public Class MTAV201
    Inherits PreferredTable(Of Table.MTAV201)

    Public Sub New()
        MyBase.New("MTAV201", "sType")
    End Sub

    Public Sub Search(ByVal sType As String)
        ' sType is the single field of key 0.
        SetKey(0, sType)
    End Sub

    Public Sub Search()
        PopulateKey(0)
    End Sub

End Class

End Namespace

Namespace DAL.Table

''' <summary>
''' Record base of the DAL table records; moBuf is the record itself.
''' </summary>
Public MustInherit Class TableRecord
    Inherits BtrieveRecord

    ''' <summary>
    ''' Me typed as TableRecord, for callers holding the record through the base.
    ''' </summary>
    Public ReadOnly Property moBuf() As TableRecord
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Fills this record from source in place; nothing new is returned, so callers keep using the
    ''' same object.
    ''' </summary>
    Public Sub Copy(ByVal source As BtrieveRecord)
        CopyFrom(source)
    End Sub

    ''' <summary>
    ''' Gives RecordLength unchanged, the same value DataLen and GetFieldsLen expose in the other
    ''' record bases.
    ''' </summary>
    Public ReadOnly Property CalculateCurrentLengthOfTable() As Integer
        Get
            Return RecordLength
        End Get
    End Property

    ''' <summary>
    ''' Delegates to CRC on this record.
    ''' </summary>
    Public Function CalculateCRC() As Integer
        Return CRC()
    End Function

End Class

''' <summary>
''' Record of the MTAUFONT table.
''' </summary>
Public Class MTAUFONT
    Inherits TableRecord

    Public Property sUser As String
    Public Property sProg As String
    Public Property iRepNo As Short
    Public Property sType As String
    Public Property iElement As Short
    Public Property sName As String
    Public Property sngSize As Single
    Public Property lColour As Integer
    Public Property iStyle As Short

End Class

''' <summary>
''' Record of the MTAUPF1 table.
''' </summary>
Public Class MTAUPF1
    Inherits TableRecord

    Public Property sUserName As String
    Public Property sFullName As String
    Public Property sAccess As String
    Public Property sEdit As String
    Public Property dLastLogin As Double
    Public Property sEnterPass As String
    Public Property sLoggedIn As String
    Public Property sSPVRights As String
    Public Property sShowToolBar As String
    Public Property iPositionDDCursor As Short
    Public Property sSDK As String
    Public Property sUseColourScheme As String
    Public Property lColourSchemeID As Integer
    Public Property iShowPref As Short
    Public Property sShowScreenSizeWarning As String
    Public Property sShowColourDepthWarning As String
    Public Property sShowRelNotes As String
    Public Property sAllowSearch As String
    Public Property sEditOrders As String
    Public Property sAllowCustomLookups As String
    Public Property lTB3BackColour As Integer
    Public Property sLocked As String
    Public Property sPwdReqd As String
    Public Property sUseDefaultPrinter As String
    Public Property sAllowClearUserLogin As String
    ''' <summary>
    ''' String(20) gives 21 entries, indices 0 to 20, new per instance; sExcelIntegrationAllowed
    ''' below has the same size.
    ''' </summary>
    Public Property sPrinterName As String() = New String(20) {}
    Public Property sShowDashboardOnLogin As String
    Public Property sVATReturnUIStyle As String
    Public Property sEnableIntellisense As String
    Public Property sBackupReminder As String
    Public Property lLoginAttempts As Integer
    Public Property sShowToolIconsInMenu As String
    Public Property sRSSCheckFeed As String
    Public Property iRSSFilterFlags As Short
    Public Property lRSSLastItemID As Integer
    Public Property dblRSSLatestNewsItemTime As Double
    Public Property lRSSCheckIntervalID As Integer
    Public Property sShowRSSOnStartup As String
    Public Property sHomePostcode As String
    Public Property sLastPostcode As String
    Public Property sEnableProtx As String
    Public Property iPasswordStrength As Short
    Public Property sRemindToDoStatus As String
    Public Property sRemindSalesInv As String
    Public Property sRemindPurchInv As String
    Public Property sRemindRecurSLTrn As String
    Public Property iRemindToDoDays As Short
    Public Property iRemindSalesDays As Short
    Public Property iRemindPurchDays As Short
    Public Property iRemindRecurSLDays As Short
    Public Property iRemindRecurPLDays As Short
    Public Property iRemindRecurNLDays As Short
    Public Property sRemindRecurPLTrn As String
    Public Property sRemindRecurNLTrn As String
    Public Property sHideEmptyReminderGroups As String
    Public Property sShowRemindersOnStartup As String
    ''' <summary>
    ''' IsPasswordValid treats any value other than "Y", Nothing and blank included, as not
    ''' encrypted.
    ''' </summary>
    Public Property sIsPasswordEncrypted As String
    Public Property sExcelIntegrationLoggedIn As String
    Public Property sExcelIntegrationAllowed As String() = New String(20) {}
    Public Property sRememberSaveToDisk As String
    Public Property sSaveToDiskFolder As String
    Public Property sRemindRecurCBTrn As String
    Public Property sRemindRecurSOTrn As String
    Public Property sRemindOutstandingPO As String
    Public Property sRemindCCMFollowups As String
    Public Property sByteAlign As String
    Public Property iRemindRecurCBDays As Short
    Public Property iRemindRecurSODays As Short
    Public Property iRemindOutstandingPODays As Short
    Public Property iRemindCCMFollowupDays As Short
    Public Property iStationeryOffsetX As Short
    Public Property iStationeryOffsetY As Short
    Public Property sCurrentWorkstationName As String
    Public Property sMySetNLDate As String
    Public Property sMySetSLDate As String
    Public Property sMySetPLDate As String
    Public Property sMySetCBDate As String
    Public Property dMyNLDate As Integer
    Public Property dMySLDate As Integer
    Public Property dMyPLDate As Integer
    Public Property dMyCBDate As Integer
    Public Property sUseMyDates As String
    Public Property sAllowOverrideCreditStop As String
    Public Property sDefaultReminderSortMethod As String
    Public Property sShowKeyboardShortcuts As String
    Public Property sOfferMigrationFromFirstHelp As String
    Public Property sLaunchDRANOVANNav As String
    Public Property sUseOwnMAPISettings As String
    Public Property sEmailDisableResolveName As String
    Public Property sVATRatesWarning As String
    Public Property sCCMCustomerSortOrder As String
    Public Property sHasSphinxKey As String
    Public Property sSphinxKey As String
    Public Property sPassword As String

    ''' <summary>
    ''' True when the password given is the one this user's record holds. A password kept encrypted
    ''' (sIsPasswordEncrypted "Y") cannot be compared here and gives False.
    ''' </summary>
    Public Function IsPasswordValid(ByVal Password As String, ByVal UserName As String) As Boolean
        ' AndAlso stops at the first False, so an encrypted record never reaches the comparisons;
        ' the user name matches ignoring case, the password only exactly. With sUserName "U1" and
        ' sPassword "pw", ("pw", "u1") gives True and ("PW", "u1") gives False, and two Nothing
        ' values count as equal in String.Equals.
        Return sIsPasswordEncrypted <> "Y" AndAlso String.Equals(UserName, sUserName, StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(Password, sPassword)
    End Function

End Class

''' <summary>
''' Record of the MTAV201 table.
''' </summary>
Public Class MTAV201
    Inherits TableRecord

    Public Property sType As String
    ''' <summary>
    ''' 21 entries, indices 0 to 20, per MTAV201 record, which is found through key 0 on sType.
    ''' </summary>
    Public Property sRate As String() = New String(20) {}

End Class

End Namespace
