' Declares IMTCSLOG, a table contract with eight row fields, open and close, two keys, Find
' navigation and writes. It also declares IMTCSLOGRecord with the same fields plus Clone. Both
' keys end with dtEventDateTime: key 0 starts with sGUID and key 1 with sUserName. Search members
' take the key values and Find members take only a lock type, so a search is prepared before
' calling Find.
#Region "MTCSLOG Interface"
Public Interface IMTCSLOG

    Property sGUID() As System.String

    ''' <summary>
    ''' Double, so it can hold a fractional part. The same type appears as the second part of both
    ''' keys.
    ''' </summary>
    Property dtEventDateTime() As System.Double

    ''' <summary>
    ''' iEvent and iResult are Int16 codes, while sResult further down is a String. The interface
    ''' does not tie the two result fields together.
    ''' </summary>
    Property iEvent() As System.Int16

    Property iResult() As System.Int16

    Property sWorkstationID() As System.String

    Property sUserName() As System.String

    Property sCoName() As System.String

    Property sResult() As System.String

    Function RecordLengthIsValid() As Boolean

    Function GetLastError() As System.Int32

    Function Clone() As IMTCSLOG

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
    ''' Key 0 takes the GUID string first and the event time second; its named twin keeps that
    ''' order.
    ''' </summary>
    Sub SearchByKey0(ByVal sGUID As System.String, ByVal dtEventDateTime As System.Double)

    Sub SearchByGUIDtEventDateTime(ByVal sGUID As System.String, ByVal dtEventDateTime As System.Double)

    Sub PopulateKey0()

    ''' <summary>
    ''' Key 1 has the same shape as key 0 but leads with sUserName instead of sGUID.
    ''' </summary>
    Sub SearchByKey1(ByVal sUserName As System.String, ByVal dtEventDateTime As System.Double)

    Sub SearchByUserNametEventDateTime(ByVal sUserName As System.String, ByVal dtEventDateTime As System.Double)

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
    ''' Takes the concrete MTCSLOG class as the source.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTCSLOG) As Boolean

    Function Zap() As Boolean
#End Region

#Region "Potential Update or Delete Filters"
#End Region

End Interface
#End Region


#Region "MTCSLOGRecord Structure Interface"
''' <summary>
''' Mirrors the eight fields of IMTCSLOG in the same order.
''' </summary>
Public Interface IMTCSLOGRecord
    
    Property sGUID() As System.String

    Property dtEventDateTime() As System.Double

    Property iEvent() As System.Int16

    Property iResult() As System.Int16

    Property sWorkstationID() As System.String

    Property sUserName() As System.String

    Property sCoName() As System.String

    Property sResult() As System.String

    Function Clone() As IMTCSLOGRecord

End Interface
#End Region
