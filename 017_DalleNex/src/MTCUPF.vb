' Declares IMTCUPF, a table contract with thirty-two row fields, members to open and close the
' table, two keys, Find navigation and writes. It also declares IMTCUPFRecord, which repeats the
' fields and adds Clone. Key 0 is the Int32 lUserId and key 1 the String sUserName. Each key has
' SearchByKeyN, a named twin with the same parameter, and a PopulateKeyN without arguments. The
' Find methods take only an optional lock type, so they use whatever key state those members left
' in the object.
#Region "MTCUPF Interface"
Public Interface IMTCUPF
    
    Property lUserId() As System.Int32

    Property sUserName() As System.String

    Property sFirstName() As System.String

    Property sLastName() As System.String

    Property sEmail() As System.String

    Property sSPVRights() As System.String

    ''' <summary>
    ''' Stored as a String. Whether it is encoded is shown only by the separate sIsPasswordEncrypted
    ''' String, so readers and writers of this field must check that flag.
    ''' </summary>
    Property sPassword() As System.String

    ''' <summary>
    ''' This field and the other yes/no-style fields in this interface are Strings, so the contract
    ''' fixes no allowed values for them.
    ''' </summary>
    Property sPwdReqd() As System.String

    Property sIsPasswordEncrypted() As System.String

    Property sAllowClearUserLogin() As System.String

    ''' <summary>
    ''' Int32, while iPasswordStrength below is Int16 and limited to -32768 through 32767.
    ''' </summary>
    Property lLoginAttempts() As System.Int32

    Property iPasswordStrength() As System.Int16

    Property sLocked() As System.String

    Property sLoggedIn() As System.String

    Property sAccess() As System.String

    Property sCurrentWorkstationName() As System.String

    ''' <summary>
    ''' Double, unlike the Int32 date fields of IMTCDATA, so it can hold a fractional part.
    ''' </summary>
    Property dLastLoginDate() As System.Double

    Property sLastLoginGuid() As System.String

    Property sShowRSSOnStartup() As System.String

    Property sRSSCheckFeed() As System.String

    ''' <summary>
    ''' Int16, as is iGridAlwaysSortBy. The interface does not define which values or bits are
    ''' meaningful in either.
    ''' </summary>
    Property iRSSFilterFlags() As System.Int16

    Property lRSSLastItemID() As System.Int32

    ''' <summary>
    ''' Double, like dLastLoginDate, so it can hold a fractional part.
    ''' </summary>
    Property dblRSSLatestNewsItemTime() As System.Double

    Property lRSSCheckIntervalID() As System.Int32
    
    Property sGridCollapseClientGroups() As System.String

    Property sGridShowMyClientsOnly() As System.String

    Property sGridSortOrder() As System.String

    Property sGridAlwaysSort() As System.String

    Property iGridAlwaysSortBy() As System.Int16

    Property sShowUserList() As System.String

    Property sShowStatusList() As System.String

    Property sAllowSingleSignIn() As System.String

    Function RecordLengthIsValid() As Boolean

    Function GetLastError() As System.Int32

    Function Clone() As IMTCUPF

    Function CRC() As System.Int32

    ReadOnly Property TableName As String

    ReadOnly Property Count As Integer

    ReadOnly Property Length As Integer

    Function ReIndex() As Boolean

#Region "Open and Close Methods"
    ' Methods for Opening and Closing the Table
    ' Open - opens the database table.
    ' Close - closes the database table... 
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
#End Region

#Region "Key Methods for Navigating Records"
    ''' <summary>
    ''' Key 0 is the numeric user id; SearchByUserId has the same parameter.
    ''' </summary>
    Sub SearchByKey0(ByVal lUserId As System.Int32)

    Sub SearchByUserId(ByVal lUserId As System.Int32)

    Sub PopulateKey0()

    ''' <summary>
    ''' Key 1 is the user name string, so a record can be reached by name without knowing its id.
    ''' </summary>
    Sub SearchByKey1(ByVal sUserName As System.String)

    Sub SearchByUserName(ByVal sUserName As System.String)

    Sub PopulateKey1()
#End Region

#Region "Find Methods using defined Keys"
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
#End Region

#Region "Data Manipulation Methods"
    Function Update() As Boolean

    Function Insert() As Boolean

    ''' <summary>
    ''' Takes the concrete MTCUPF class as the source.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTCUPF) As Boolean

    Function Zap() As Boolean
#End Region

#Region "Potential Update or Delete Filters"
#End Region

End Interface
#End Region


#Region "MTCUPFRecord Structure Interface"
''' <summary>
''' Same thirty-two fields as IMTCUPF, in the same order, with Clone as its only method.
''' </summary>
Public Interface IMTCUPFRecord
    
    Property lUserId() As System.Int32

    Property sUserName() As System.String

    Property sFirstName() As System.String

    Property sLastName() As System.String

    Property sEmail() As System.String

    Property sSPVRights() As System.String

    Property sPassword() As System.String

    Property sPwdReqd() As System.String

    Property sIsPasswordEncrypted() As System.String

    Property sAllowClearUserLogin() As System.String

    Property lLoginAttempts() As System.Int32

    Property iPasswordStrength() As System.Int16

    Property sLocked() As System.String

    Property sLoggedIn() As System.String

    Property sAccess() As System.String

    Property sCurrentWorkstationName() As System.String

    Property dLastLoginDate() As System.Double

    Property sLastLoginGuid() As System.String

    Property sShowRSSOnStartup() As System.String

    Property sRSSCheckFeed() As System.String

    Property iRSSFilterFlags() As System.Int16

    Property lRSSLastItemID() As System.Int32

    Property dblRSSLatestNewsItemTime() As System.Double

    Property lRSSCheckIntervalID() As System.Int32

    Property sGridCollapseClientGroups() As System.String

    Property sGridShowMyClientsOnly() As System.String

    Property sGridSortOrder() As System.String

    Property sGridAlwaysSort() As System.String

    Property iGridAlwaysSortBy() As System.Int16

    Property sShowUserList() As System.String

    Property sShowStatusList() As System.String

    Property sAllowSingleSignIn() As System.String

    Function Clone() As IMTCUPFRecord

End Interface
#End Region
