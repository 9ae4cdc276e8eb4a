' Declares IMTW036, a table contract for rows of seven fields, including a Decimal amount
' marshalled as currency. It has members to open and close the table, two keys, Find navigation
' and writes. IMTW036Record repeats the seven fields and adds Clone. Key 0 joins sCode, sCountry,
' sVATNum and sIndicator, in that order rather than the field order. Key 1 joins sCountry and
' sVATNum. Key values are loaded by the Search or Populate members and used by the Find methods,
' which take only a lock type.
#Region "MTW036 Interface"
Public Interface IMTW036

    Property sCountry() As System.String

    Property sVATNum() As System.String

    Property sIndicator() As System.String

    ''' <summary>
    ''' The MarshalAs attribute sends this Decimal as an OLE Automation CURRENCY when it crosses to
    ''' unmanaged code. That format is a 64-bit integer scaled by 10,000, so 12.3456 travels as
    ''' 123456 and only four decimal places are kept.
    ''' </summary>
    Property cAmt() As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> System.Decimal

    Property sCode() As System.String

    Property sSource() As System.String

    Property sUnused() As System.String

    Function RecordLengthIsValid() As Boolean

    Function GetLastError() As System.Int32

    Function Clone() As IMTW036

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
    ''' Key 0 puts sCode first although sCountry is declared first among the properties. The
    ''' argument order here, not the property order, is the key order.
    ''' </summary>
    Sub SearchByKey0(ByVal sCode As System.String, ByVal sCountry As System.String, ByVal sVATNum As System.String, ByVal sIndicator As System.String)

    Sub SearchByCodeCountryVATNumIndicator(ByVal sCode As System.String, ByVal sCountry As System.String, ByVal sVATNum As System.String, ByVal sIndicator As System.String)

    Sub PopulateKey0()

    ''' <summary>
    ''' Key 1 leaves out sCode and sIndicator, so it can match records that key 0 would tell apart.
    ''' </summary>
    Sub SearchByKey1(ByVal sCountry As System.String, ByVal sVATNum As System.String)

    Sub SearchByCountryVATNum(ByVal sCountry As System.String, ByVal sVATNum As System.String)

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
    ''' Takes the concrete MTW036 class as the source.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTW036) As Boolean

    Function Zap() As Boolean
#End Region

#Region "Potential Update or Delete Filters"
#End Region

End Interface
#End Region


#Region "MTW036Record Structure Interface"
''' <summary>
''' Same seven fields as IMTW036, with the same currency marshalling on cAmt.
''' </summary>
Public Interface IMTW036Record

    Property sCountry() As System.String

    Property sVATNum() As System.String

    Property sIndicator() As System.String

    Property cAmt() As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> System.Decimal

    Property sCode() As System.String

    Property sSource() As System.String

    Property sUnused() As System.String

    Function Clone() As IMTW036Record

End Interface
#End Region
