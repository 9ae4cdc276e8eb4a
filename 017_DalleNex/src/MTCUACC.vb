' Declares IMTCUACC, a table contract pairing an Int32 lUserId with a String sClientDataGUID and a
' String sAccessRight. It has open and close, three keys, Find navigation and writes.
' IMTCUACCRecord repeats the fields with Clone. Key 0 is lUserId, key 1 is sClientDataGUID, and
' key 2 joins them in that order. The Find methods take only a lock type and rely on key values
' set beforehand through the Search or Populate members.
#Region "MTCUACC Interface"
Public Interface IMTCUACC

    Property lUserId() As System.Int32

    Property sClientDataGUID() As System.String

    ''' <summary>
    ''' A String and not part of any key, so the interface fixes no set of values for it.
    ''' </summary>
    Property sAccessRight() As System.String

    Function RecordLengthIsValid() As Boolean

    Function GetLastError() As System.Int32

    Function Clone() As IMTCUACC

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
    ''' Key 0 on lUserId alone can match several records when one user appears with more than one
    ''' sClientDataGUID.
    ''' </summary>
    Sub SearchByKey0(ByVal lUserId As System.Int32)

    Sub SearchByUserId(ByVal lUserId As System.Int32)

    Sub PopulateKey0()

    Sub SearchByKey1(ByVal sClientDataGUID As System.String)

    Sub SearchByClientDataGUID(ByVal sClientDataGUID As System.String)

    Sub PopulateKey1()

    ''' <summary>
    ''' Key 2 combines the fields of key 0 and key 1, user id first.
    ''' </summary>
    Sub SearchByKey2(ByVal lUserId As System.Int32, ByVal sClientDataGUID As System.String)

    Sub SearchByUserIdClientDataGUID(ByVal lUserId As System.Int32, ByVal sClientDataGUID As System.String)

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
    ''' Takes the concrete MTCUACC class as the source.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTCUACC) As Boolean

    Function Zap() As Boolean
#End Region

#Region "Potential Update or Delete Filters"
#End Region

End Interface
#End Region


#Region "MTCUACCRecord Structure Interface"
''' <summary>
''' Mirrors the three fields of IMTCUACC.
''' </summary>
Public Interface IMTCUACCRecord
    
    Property lUserId() As System.Int32

    Property sClientDataGUID() As System.String

    Property sAccessRight() As System.String

    Function Clone() As IMTCUACCRecord

End Interface
#End Region
