' Declares two contracts for one table. IMTCCENT puts the table's field properties beside members
' to open and close the table, set a key, move between records with Find calls, and write or clear
' data. IMTCCENTRecord carries the same fields and only a Clone method. The Find methods take no
' key values, only an optional lock type, so the key they use has to be state the object already
' holds, such as values passed to SearchByKey0 or SearchByCompanyName, or filled by PopulateKey0.
' Most operations return Boolean, and GetLastError returns an Int32 separately.
#Region "MTCCENT Interface"
Public Interface IMTCCENT

    Property sCompanyName() As System.String

    Property sPostcode() As System.String

    Property sCountry() As System.String

    Property sTelNo() As System.String

    Property sFax() As System.String

    Property sEmail() As System.String

    Property sWWW() As System.String

    Property sCoRegNum() As System.String

    Property sDUNSNumber() As System.String

    Property lDefNewDataOwner() As System.Int32

    Property lDefNewDataStatus() As System.Int32

    Property lDefRestDataOwner() As System.Int32

    Property lDefRestDataStatus() As System.Int32

    Property sDefAccess() As System.String

    Property sRSSFeedURL() As System.String

    Property lNextDataFolderSuffix() As System.Int32

    ''' <summary>
    ''' Indexed property: each read or write takes an Int32 index, and the interface sets no range
    ''' for it. lSerialNumUsage below takes its index the same way, so a caller pairing the two must
    ''' pass the same index to both.
    ''' </summary>
    Property lSerialNum(ByVal x As System.Int32) As System.Int32

    Property lSerialNumUsage(ByVal x As System.Int32) As System.Int32

    Property sGUID() As System.String

    Property lTFBSerialNum() As System.Int32

    Property lTFBSerialNumUsage() As System.Int32

    Property lTSBSerialNum() As System.Int32

    Property lTSBSerialNumUsage() As System.Int32

    Function RecordLengthIsValid() As Boolean

    Function GetLastError() As System.Int32

    ''' <summary>
    ''' Returns the interface type rather than the concrete class, so code holding the copy sees
    ''' only these members.
    ''' </summary>
    Function Clone() As IMTCCENT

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
    ''' Key 0 is built from the company name alone. SearchByCompanyName below has the identical
    ''' single parameter.
    ''' </summary>
    Sub SearchByKey0(ByVal sCompanyName As System.String)

    Sub SearchByCompanyName(ByVal sCompanyName As System.String)

    ''' <summary>
    ''' Takes no arguments, so any key value it sets can come only from state the object already
    ''' holds.
    ''' </summary>
    Sub PopulateKey0()
#End Region

#Region "Find Methods using defined Keys"
    ''' <summary>
    ''' Every Find method defaults to btrLock.None, so a caller that wants a lock on the record it
    ''' finds must pass one.
    ''' </summary>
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
    ''' Takes the concrete MTCCENT class rather than IMTCCENT, so another implementation of the
    ''' interface cannot be passed as the source.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTCCENT) As Boolean

    Function Zap() As Boolean
#End Region

#Region "Potential Update or Delete Filters"
#End Region

End Interface
#End Region


#Region "MTCCENTRecord Structure Interface"
''' <summary>
''' Holds the same field properties as IMTCCENT, in the same order, with no open, key, navigation or
''' write members.
''' </summary>
Public Interface IMTCCENTRecord
    
    Property sCompanyName() As System.String

    Property sPostcode() As System.String

    Property sCountry() As System.String

    Property sTelNo() As System.String

    Property sFax() As System.String

    Property sEmail() As System.String

    Property sWWW() As System.String

    Property sCoRegNum() As System.String

    Property sDUNSNumber() As System.String

    Property lDefNewDataOwner() As System.Int32

    Property lDefNewDataStatus() As System.Int32

    Property lDefRestDataOwner() As System.Int32

    Property lDefRestDataStatus() As System.Int32

    Property sDefAccess() As System.String

    Property sRSSFeedURL() As System.String

    Property lNextDataFolderSuffix() As System.Int32

    Property lSerialNum(ByVal x As System.Int32) As System.Int32

    Property lSerialNumUsage(ByVal x As System.Int32) As System.Int32

    Property sGUID() As System.String

    Property lTFBSerialNum() As System.Int32

    Property lTFBSerialNumUsage() As System.Int32

    Property lTSBSerialNum() As System.Int32

    Property lTSBSerialNumUsage() As System.Int32

    Function Clone() As IMTCCENTRecord

End Interface
#End Region
