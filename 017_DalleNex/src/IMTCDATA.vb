' Declares IMTCDATA, a table contract, and IMTCDATARecord. IMTCDATA exposes row fields as
' properties alongside open, close, key search, Find navigation and write members; IMTCDATARecord
' holds the same fields plus Clone. It declares three keys: key 0 on lUniqueID, key 1 on
' sClientName, and key 2 joining sDataGUID with dFinYearEnd. Each SearchByKeyN has a named twin
' with an identical parameter list, plus a PopulateKeyN that takes no arguments. The Find methods
' take only a lock type, so they act on whatever key state the implementing object holds when they
' are called.
#Region "MTCDATA Interface"
Public Interface IMTCDATA

    Property lUniqueID() As System.Int32

    Property lStatusID() As System.Int32

    Property sClientName() As System.String

    Property sDataGUID() As System.String

    Property sWholeAddress() As System.String

    Property stel() As System.String

    Property sClientVATCntry() As System.String

    Property sClientVATNo() As System.String

    ''' <summary>
    ''' Typed Int32 rather than as a date, so any date here is a number whose encoding the interface
    ''' does not fix. dLastBackUpDate and dDateReceived are declared the same way and must share
    ''' that encoding.
    ''' </summary>
    Property dFinYearEnd() As System.Int32

    Property lAccountantSerial() As System.Int32

    Property sSourceFolder() As System.String

    Property lDataFolderSuffix() As System.Int32

    Property dLastBackUpDate() As System.Int32

    Property lCurrentOwnerId() As System.Int32

    Property lLastUpdatedByID() As System.Int32

    ''' <summary>
    ''' Double, unlike the Int32 date fields above, so this value can carry a fractional part.
    ''' </summary>
    Property dtLastUpdatedOn() As System.Double

    Property lProdVariantID() As System.Int32

    ''' <summary>
    ''' Int16, so this part and iDataVerMinor are each limited to -32768 through 32767.
    ''' </summary>
    Property iDataVerMajor() As System.Int16

    Property iDataVerMinor() As System.Int16

    Property lDataSerial() As System.Int32

    ''' <summary>
    ''' This field and the other flag-like fields after it are Strings, not Booleans, so the
    ''' interface fixes no set of allowed values; callers and the implementation have to agree on
    ''' the contents.
    ''' </summary>
    Property sDataHasPassword() As System.String

    Property sLegacyConverted() As System.String

    Property sClientInactive() As System.String

    Property sDataClientPassword() As System.String

    Property dDateReceived() As System.Int32

    Property sPacioliClientRefNoX() As System.String

    Property sBriefDatasetDesc() As System.String

    Property sPacioliClientRefNo() As System.String

    Function RecordLengthIsValid() As Boolean

    Function GetLastError() As System.Int32

    Function Clone() As IMTCDATA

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
    ''' Key 0 is a single Int32 field; SearchByUniqueID below takes the same parameter.
    ''' </summary>
    Sub SearchByKey0(ByVal lUniqueID As System.Int32)

    Sub SearchByUniqueID(ByVal lUniqueID As System.Int32)

    Sub PopulateKey0()

    Sub SearchByKey1(ByVal sClientName As System.String)

    Sub SearchByClientName(ByVal sClientName As System.String)

    Sub PopulateKey1()

    ''' <summary>
    ''' Key 2's parts are passed with sDataGUID first and dFinYearEnd second.
    ''' SearchByDataGUIDFinYearEnd keeps that order, so swapping the arguments is not possible
    ''' without a type error only because one is String and the other Int32.
    ''' </summary>
    Sub SearchByKey2(ByVal sDataGUID As System.String, ByVal dFinYearEnd As System.Int32)

    Sub SearchByDataGUIDFinYearEnd(ByVal sDataGUID As System.String, ByVal dFinYearEnd As System.Int32)

    Sub PopulateKey2()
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
    ''' Takes the concrete MTCDATA class, not IMTCDATA, as the source table.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTCDATA) As Boolean

    Function Zap() As Boolean
#End Region

#Region "Potential Update or Delete Filters"
#End Region

End Interface
#End Region


#Region "MTCDATARecord Structure Interface"
''' <summary>
''' Same fields as IMTCDATA in the same order, without table or navigation members.
''' </summary>
Public Interface IMTCDATARecord
    
    Property lUniqueID() As System.Int32

    Property lStatusID() As System.Int32

    Property sClientName() As System.String

    Property sDataGUID() As System.String

    Property sWholeAddress() As System.String

    Property stel() As System.String

    Property sClientVATCntry() As System.String

    Property sClientVATNo() As System.String

    Property dFinYearEnd() As System.Int32

    Property lAccountantSerial() As System.Int32

    Property sSourceFolder() As System.String

    Property lDataFolderSuffix() As System.Int32

    Property dLastBackUpDate() As System.Int32

    Property lCurrentOwnerId() As System.Int32

    Property lLastUpdatedByID() As System.Int32

    Property dtLastUpdatedOn() As System.Double

    Property lProdVariantID() As System.Int32

    Property iDataVerMajor() As System.Int16

    Property iDataVerMinor() As System.Int16

    Property lDataSerial() As System.Int32

    Property sDataHasPassword() As System.String

    Property sLegacyConverted() As System.String

    Property sClientInactive() As System.String

    Property sDataClientPassword() As System.String

    Property dDateReceived() As System.Int32

    Property sPacioliClientRefNoX() As System.String

    Property sBriefDatasetDesc() As System.String

    Property sPacioliClientRefNo() As System.String

    Function Clone() As IMTCDATARecord

End Interface
#End Region
