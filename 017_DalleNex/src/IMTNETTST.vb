' Declares IMTNETTST, a table contract with two row fields, open and close, one key on lSONum,
' Find navigation and write members. It also declares IMTNETTSTRecord with those two fields plus
' Clone. As in the other table contracts, the Find methods take only a lock type, so the key comes
' from SearchByKey0, SearchBySONum or PopulateKey0.
#Region "MTNETTST Interface"
Public Interface IMTNETTST

    ''' <summary>
    ''' The only key field: both search methods below take an Int32 of this type.
    ''' </summary>
    Property lSONum() As System.Int32

    Property sDesc() As System.String

    Function RecordLengthIsValid() As Boolean

    Function GetLastError() As System.Int32

    Function Clone() As IMTNETTST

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
    ''' Single-field key; SearchBySONum has the same parameter.
    ''' </summary>
    Sub SearchByKey0(ByVal lSONum As System.Int32)

    Sub SearchBySONum(ByVal lSONum As System.Int32)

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
    ''' Takes the concrete MTNETTST class, not the interface.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTNETTST) As Boolean

    Function Zap() As Boolean
#End Region

#Region "Potential Update or Delete Filters"
#End Region

End Interface
#End Region


#Region "MTNETTSTRecord Structure Interface"
''' <summary>
''' Holds the same two fields as IMTNETTST, with Clone as its only method.
''' </summary>
Public Interface IMTNETTSTRecord
    
    Property lSONum() As System.Int32

    Property sDesc() As System.String

    Function Clone() As IMTNETTSTRecord

End Interface
#End Region
