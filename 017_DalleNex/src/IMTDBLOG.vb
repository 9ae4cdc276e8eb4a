' Declares IMTDBLOG, a table contract holding seven fields per row, with members to open and close
' the table, two keys, Find navigation and writes. It also declares IMTDBLOGRecord with the same
' fields plus Clone. Key 0 joins sTableName, dtEventDateTime and sValueChangedYN in that order;
' key 1 is dtEventDateTime alone. Search methods load key values and Find methods take only a lock
' type, so a search is set up before a Find call.
#Region "MTDBLOG Interface"
Public Interface IMTDBLOG

    Property sTableName() As System.String

    ''' <summary>
    ''' Double, so the event time can hold a fractional part. The same Double type is used for it in
    ''' both keys.
    ''' </summary>
    Property dtEventDateTime() As System.Double

    Property sFieldName() As System.String

    Property sOldValue() As System.String

    Property sNewValue() As System.String

    ''' <summary>
    ''' A String, not a Boolean, and it is the third part of key 0, so its exact contents affect
    ''' which records match that key.
    ''' </summary>
    Property sValueChangedYN() As System.String

    Property sEventType() As System.String

    Function RecordLengthIsValid() As Boolean

    Function GetLastError() As System.Int32

    Function Clone() As IMTDBLOG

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
    ''' Three-part key, in the order table name, event time, then the changed flag. The named twin
    ''' below takes the same three parameters in the same order.
    ''' </summary>
    Sub SearchByKey0(ByVal sTableName As System.String, ByVal dtEventDateTime As System.Double, ByVal sValueChangedYN As System.String)

    Sub SearchByTableNametEventDateTimeValueChangedYN(ByVal sTableName As System.String, ByVal dtEventDateTime As System.Double, ByVal sValueChangedYN As System.String)

    Sub PopulateKey0()

    ''' <summary>
    ''' Key 1 uses only the event time, so records from every table name can match it.
    ''' </summary>
    Sub SearchByKey1(ByVal dtEventDateTime As System.Double)

    Sub SearchBytEventDateTime(ByVal dtEventDateTime As System.Double)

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
    ''' Takes the concrete MTDBLOG class as the source table.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTDBLOG) As Boolean

    Function Zap() As Boolean
#End Region

#Region "Potential Update or Delete Filters"
#End Region

End Interface
#End Region


#Region "MTDBLOGRecord Structure Interface"
''' <summary>
''' Same seven fields as IMTDBLOG, in the same order, plus Clone.
''' </summary>
Public Interface IMTDBLOGRecord
    
    Property sTableName() As System.String

    Property dtEventDateTime() As System.Double

    Property sFieldName() As System.String

    Property sOldValue() As System.String

    Property sNewValue() As System.String

    Property sValueChangedYN() As System.String

    Property sEventType() As System.String

    Function Clone() As IMTDBLOGRecord

End Interface
#End Region
