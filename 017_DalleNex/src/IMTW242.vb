' Declares IMTW242, a table contract with four row fields, open and close, one three-part key,
' Find navigation and write members. It also declares IMTW242Record with the same fields plus
' Clone. Key 0 joins sSlsp, sCustCode and dBatchDate, in that order. Key values are set through
' SearchByKey0, its named twin, or PopulateKey0, and the Find methods then use them with an
' optional lock.
#Region "MTW242 Interface"
Public Interface IMTW242

    ''' <summary>
    ''' Not part of key 0, so no search method here can select records by this field.
    ''' </summary>
    Property lBatch() As System.Int32

    ''' <summary>
    ''' Int32 rather than a date type, so the interface does not fix how a date is encoded in it.
    ''' </summary>
    Property dBatchDate() As System.Int32

    Property sSlsp() As System.String

    Property sCustCode() As System.String

    Function RecordLengthIsValid() As Boolean

    Function GetLastError() As System.Int32

    Function Clone() As IMTW242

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
    ''' Key order is salesperson string, customer code, then batch date, which differs from the
    ''' order the properties are declared in.
    ''' </summary>
    Sub SearchByKey0(ByVal sSlsp As System.String, ByVal sCustCode As System.String, ByVal dBatchDate As System.Int32)

    Sub SearchBySlspCustCodeBatchDate(ByVal sSlsp As System.String, ByVal sCustCode As System.String, ByVal dBatchDate As System.Int32)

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
    ''' Takes the concrete MTW242 class as the source.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTW242) As Boolean

    Function Zap() As Boolean
#End Region

#Region "Potential Update or Delete Filters"
#End Region

End Interface
#End Region


#Region "MTW242Record Structure Interface"
''' <summary>
''' Mirrors the four fields of IMTW242 in the same order.
''' </summary>
Public Interface IMTW242Record

    Property lBatch() As System.Int32

    Property dBatchDate() As System.Int32

    Property sSlsp() As System.String

    Property sCustCode() As System.String

    Function Clone() As IMTW242Record

End Interface
#End Region
