' Declares IMTCSTAT, a table contract with three row fields, open and close, two keys, Find
' navigation and writes. It also declares IMTCSTATRecord with the same fields plus Clone. Key 0 is
' the Int32 lStatusID and key 1 is the String sStatus, so a record can be looked up by either.
' Each key has SearchByKeyN, a named twin with the same parameter, and a PopulateKeyN with no
' arguments.
#Region "MTCSTAT Interface"
Public Interface IMTCSTAT

    Property lStatusID() As System.Int32

    Property sStatus() As System.String

    Property sDescription() As System.String

    Function RecordLengthIsValid() As Boolean

    Function GetLastError() As System.Int32

    Function Clone() As IMTCSTAT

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
    ''' Numeric key; SearchByStatusID below takes the same Int32.
    ''' </summary>
    Sub SearchByKey0(ByVal lStatusID As System.Int32)

    Sub SearchByStatusID(ByVal lStatusID As System.Int32)

    Sub PopulateKey0()

    ''' <summary>
    ''' String key on sStatus; sDescription is not part of any key.
    ''' </summary>
    Sub SearchByKey1(ByVal sStatus As System.String)

    Sub SearchByStatus(ByVal sStatus As System.String)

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
    ''' Takes the concrete MTCSTAT class as the source.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTCSTAT) As Boolean

    Function Zap() As Boolean
#End Region

#Region "Potential Update or Delete Filters"
#End Region

End Interface
#End Region


#Region "MTCSTATRecord Structure Interface"
''' <summary>
''' Same three fields as IMTCSTAT, in the same order.
''' </summary>
Public Interface IMTCSTATRecord
    
    Property lStatusID() As System.Int32

    Property sStatus() As System.String

    Property sDescription() As System.String

    Function Clone() As IMTCSTATRecord

End Interface
#End Region
