Option Strict Off
Option Explicit On

''' <summary>
''' Engine base of the XXXHandler engines. CreateDBObject gives the record, and with a
''' record it only hands it over.
''' </summary>
Public MustInherit Class DBObjectHandler(Of R As {BtrieveRecord, New})
    Inherits NumberedKeysTable(Of R)

    ''' <summary>
    ''' The keys list is forwarded unchanged. Each string names one key, and its position in the
    ''' list is its key number. Commas inside a string join several fields into one key, in the
    ''' order written, as the handler constructors below pass them.
    ''' </summary>
    Protected Sub New(ByVal tableName As String, ByVal ParamArray keys As String())
        MyBase.New(tableName, keys)
    End Sub

    ''' <summary>
    ''' This only returns the current value of the inherited Buf. What it gives therefore depends on
    ''' whatever last filled Buf, such as the other overload below.
    ''' </summary>
    Public Function CreateDBObject() As R
        Return Buf
    End Function

    ''' <summary>
    ''' The two overloads differ only by parameter: CreateDBObject() reads and CreateDBObject(rec)
    ''' assigns. A Nothing argument goes straight to Buf with no check here.
    ''' </summary>
    Public Sub CreateDBObject(ByVal record As R)
        ' Only hands the record over; nothing is written until Insert or Update.
        Buf = record
    End Sub

End Class

''' <summary>
''' Record base of the DB_XXX records; _buf is the record itself.
''' </summary>
Public MustInherit Class DBObjectRecord
    Inherits BtrieveRecord

    ''' <summary>
    ''' Returns Me rather than a separate buffer, so setting a property through _buf changes this
    ''' very record.
    ''' </summary>
    Public ReadOnly Property _buf() As DBObjectRecord
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Calls the inherited CopyFrom on this record with source as its argument. Any BtrieveRecord
    ''' is accepted, with no check of its concrete type.
    ''' </summary>
    Public Sub CopyDataBuffer(ByVal source As BtrieveRecord)
        CopyFrom(source)
    End Sub

    ''' <summary>
    ''' Read from the inherited RecordLength at each access, so it is never a cached number.
    ''' </summary>
    Public ReadOnly Property CalcRecLen() As Integer
        Get
            Return RecordLength
        End Get
    End Property

    ''' <summary>
    ''' Returns the inherited CRC() result unchanged, worked out again on every call.
    ''' </summary>
    Public Function CalcClientCRC() As Integer
        Return CRC()
    End Function

End Class

''' <summary>
''' Engine of the MTCDATA table.
''' </summary>
Public Class MTCDATAHandler
    Inherits DBObjectHandler(Of DB_MTCDATA)

    ''' <summary>
    ''' Key 0 is lUniqueID, key 1 is sClientName, and key 2 is sDataGUID then dFinYearEnd in that
    ''' segment order.
    ''' </summary>
    Public Sub New()
        MyBase.New("MTCDATA", "lUniqueID", "sClientName", "sDataGUID,dFinYearEnd")
    End Sub

End Class

''' <summary>
''' Record of the MTCDATA table.
''' </summary>
Public Class DB_MTCDATA
    Inherits DBObjectRecord

    Public Property lUniqueID As Integer
    Public Property lStatusID As Integer
    Public Property sClientName As String
    Public Property sDataGUID As String
    Public Property sWholeAddress As String
    Public Property stel As String
    Public Property sClientVATCntry As String
    Public Property sClientVATNo As String
    ''' <summary>
    ''' Held as Integer, while dtLastUpdatedOn below is a Double. Nothing here converts between
    ''' them, and key 2 uses this field as its second segment.
    ''' </summary>
    Public Property dFinYearEnd As Integer
    Public Property lAccountantSerial As Integer
    Public Property sSourceFolder As String
    Public Property lDataFolderSuffix As Integer
    Public Property dLastBackUpDate As Integer
    Public Property lCurrentOwnerId As Integer
    Public Property lLastUpdatedByID As Integer
    Public Property dtLastUpdatedOn As Double
    Public Property lProdVariantID As Integer
    Public Property iDataVerMajor As Short
    Public Property iDataVerMinor As Short
    Public Property lDataSerial As Integer
    Public Property sDataHasPassword As String
    Public Property sLegacyConverted As String
    Public Property sClientInactive As String
    Public Property sDataClientPassword As String
    Public Property dDateReceived As Integer
    Public Property sPacioliClientRefNoX As String
    Public Property sBriefDatasetDesc As String
    Public Property sPacioliClientRefNo As String

End Class

''' <summary>
''' Engine of the MTCSLOG table.
''' </summary>
Public Class MTCSLOGHandler
    Inherits DBObjectHandler(Of DB_MTCSLOG)

    Public Sub New()
        ' There is no single-field key here. Both keys pair an identifier, sGUID or sUserName,
        ' with dtEventDateTime as the second segment.
        MyBase.New("MTCSLOG", "sGUID,dtEventDateTime", "sUserName,dtEventDateTime")
    End Sub

End Class

''' <summary>
''' Record of the MTCSLOG table.
''' </summary>
Public Class DB_MTCSLOG
    Inherits DBObjectRecord

    Public Property sGUID As String
    Public Property dtEventDateTime As Double
    Public Property iEvent As Short
    Public Property iResult As Short
    Public Property sWorkstationID As String
    Public Property sUserName As String
    Public Property sCoName As String
    Public Property sResult As String

End Class

''' <summary>
''' Engine of the MTCSTAT table.
''' </summary>
Public Class MTCSTATHandler
    Inherits DBObjectHandler(Of DB_MTCSTAT)

    Public Sub New()
        MyBase.New("MTCSTAT", "lStatusID", "sStatus")
    End Sub

End Class

''' <summary>
''' Record of the MTCSTAT table.
''' </summary>
Public Class DB_MTCSTAT
    Inherits DBObjectRecord

    Public Property lStatusID As Integer
    Public Property sStatus As String
    Public Property sDescription As String

End Class

''' <summary>
''' Engine of the MTCUACC table.
''' </summary>
Public Class MTCUACCHandler
    Inherits DBObjectHandler(Of DB_MTCUACC)

    Public Sub New()
        ' Keys 0 and 1 each hold one of the two fields that key 2 joins, with lUserId first and
        ' then sClientDataGUID.
        MyBase.New("MTCUACC", "lUserId", "sClientDataGUID", "lUserId,sClientDataGUID")
    End Sub

End Class

''' <summary>
''' Record of the MTCUACC table.
''' </summary>
Public Class DB_MTCUACC
    Inherits DBObjectRecord

    Public Property lUserId As Integer
    Public Property sClientDataGUID As String
    Public Property sAccessRight As String

End Class

''' <summary>
''' Engine of the MTCUPF table.
''' </summary>
Public Class MTCUPFHandler
    Inherits DBObjectHandler(Of DB_MTCUPF)

    Public Sub New()
        ' Key 0 is lUserId, the same field name that MTCUACC keys on, and key 1 is sUserName.
        MyBase.New("MTCUPF", "lUserId", "sUserName")
    End Sub

End Class

''' <summary>
''' Record of the MTCUPF table.
''' </summary>
Public Class DB_MTCUPF
    Inherits DBObjectRecord

    Public Property lUserId As Integer
    Public Property sUserName As String
    Public Property sFirstName As String
    Public Property sLastName As String
    Public Property sEmail As String
    Public Property sSPVRights As String
    Public Property sPassword As String
    Public Property sPwdReqd As String
    Public Property sIsPasswordEncrypted As String
    Public Property sAllowClearUserLogin As String
    Public Property lLoginAttempts As Integer
    Public Property iPasswordStrength As Short
    Public Property sLocked As String
    Public Property sLoggedIn As String
    Public Property sAccess As String
    Public Property sCurrentWorkstationName As String
    Public Property dLastLoginDate As Double
    Public Property sLastLoginGuid As String
    Public Property sShowRSSOnStartup As String
    Public Property sRSSCheckFeed As String
    Public Property iRSSFilterFlags As Short
    Public Property lRSSLastItemID As Integer
    Public Property dblRSSLatestNewsItemTime As Double
    Public Property lRSSCheckIntervalID As Integer
    Public Property sGridCollapseClientGroups As String
    Public Property sGridShowMyClientsOnly As String
    Public Property sGridSortOrder As String
    Public Property sGridAlwaysSort As String
    Public Property iGridAlwaysSortBy As Short
    Public Property sShowUserList As String
    Public Property sShowStatusList As String
    Public Property sAllowSingleSignIn As String

End Class
