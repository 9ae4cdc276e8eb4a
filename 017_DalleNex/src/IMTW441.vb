' Declares IMTW441, a table contract with nine row fields, members to open and close the table, a
' single key on sBankRef, Find navigation and writes. It also declares IMTW441Record, which
' repeats the fields and adds Clone. The Find methods take only a lock type, so they work from
' whatever key value SearchByKey0, SearchByBankRef or PopulateKey0 left in the object.
#Region "MTW441 Interface"
Public Interface IMTW441

    Property lBatch() As System.Int32

    ''' <summary>
    ''' Int32 rather than a date type; the interface fixes no date encoding.
    ''' </summary>
    Property dBatchDate() As System.Int32

    Property sCode() As System.String

    Property sSource() As System.String

    Property sTrxRef() As System.String

    Property sDesc() As System.String

    ''' <summary>
    ''' Marshalled as OLE Automation CURRENCY when it crosses to unmanaged code: a 64-bit integer
    ''' scaled by 10,000, so 99.95 travels as 999500 and only four decimal places survive.
    ''' </summary>
    Property cAmt() As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> System.Decimal

    Property sBankRef() As System.String

    ''' <summary>
    ''' A String, not a Boolean, so the interface fixes no allowed values for it.
    ''' </summary>
    Property sReconciled() As System.String

    Function RecordLengthIsValid() As Boolean

    Function GetLastError() As System.Int32

    Function Clone() As IMTW441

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
    ''' The only key is sBankRef, so none of the other eight fields can be searched directly through
    ''' this contract.
    ''' </summary>
    Sub SearchByKey0(ByVal sBankRef As System.String)

    Sub SearchByBankRef(ByVal sBankRef As System.String)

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
    ''' Takes the concrete MTW441 class as the source.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTW441) As Boolean

    Function Zap() As Boolean
#End Region

#Region "Potential Update or Delete Filters"
#End Region

End Interface
#End Region


#Region "MTW441Record Structure Interface"
''' <summary>
''' Same nine fields as IMTW441, with the same currency marshalling on cAmt.
''' </summary>
Public Interface IMTW441Record

    Property lBatch() As System.Int32

    Property dBatchDate() As System.Int32

    Property sCode() As System.String

    Property sSource() As System.String

    Property sTrxRef() As System.String

    Property sDesc() As System.String

    Property cAmt() As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> System.Decimal

    Property sBankRef() As System.String

    Property sReconciled() As System.String

    Function Clone() As IMTW441Record

End Interface
#End Region
