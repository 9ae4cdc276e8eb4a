' Declares IMTCVER, a table contract with six row fields, members to open and close the table, one
' key on sKey, Find navigation and write methods. It also declares IMTCVERRecord, which carries
' those six fields plus Clone. A key value reaches the Find methods through SearchByKey0,
' SearchByKey or PopulateKey0, since the Find methods themselves accept only a lock type.
#Region "MTCVER Interface"
Public Interface IMTCVER

    Property sKey() As System.String

    Property sVer() As System.String

    ''' <summary>
    ''' Int16, as is iMinorVer, so each is limited to -32768 through 32767.
    ''' </summary>
    Property iMajorVer() As System.Int16

    Property iMinorVer() As System.Int16

    Property sProd() As System.String

    Property sUnused() As System.String

    Function RecordLengthIsValid() As Boolean

    Function GetLastError() As System.Int32

    Function Clone() As IMTCVER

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
    ''' Its twin below is named SearchByKey, without a digit, and takes the same single String. The
    ''' two names differ only by the trailing zero.
    ''' </summary>
    Sub SearchByKey0(ByVal sKey As System.String)

    Sub SearchByKey(ByVal sKey As System.String)

    Sub PopulateKey0()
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
    ''' Takes the concrete MTCVER class as the source, not the interface.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTCVER) As Boolean

    Function Zap() As Boolean
#End Region

#Region "Potential Update or Delete Filters"
#End Region

End Interface
#End Region


#Region "MTCVERRecord Structure Interface"
''' <summary>
''' Mirrors the six fields of IMTCVER in the same order, with Clone as its only method.
''' </summary>
Public Interface IMTCVERRecord
    
    Property sKey() As System.String

    Property sVer() As System.String

    Property iMajorVer() As System.Int16

    Property iMinorVer() As System.Int16

    Property sProd() As System.String

    Property sUnused() As System.String

    Function Clone() As IMTCVERRecord

End Interface
#End Region
