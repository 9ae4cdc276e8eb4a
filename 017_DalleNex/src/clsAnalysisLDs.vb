' Declares a table interface for rows keyed by type and code that carry Integer-indexed account
' numbers and department codes, plus a record interface. Search subs set key values without
' returning anything. Find functions take only an optional btrLock, so they depend on state
' already on the object. The record interface drops lNLAcct and keeps the indexed sNLDept.
Option Strict Off
Option Explicit On
Public Interface IMTANLDS

    Property sType() As String
    Property sCode() As String
    Property sDesc() As String
    ''' <summary>
    ''' lNLAcct and sNLDept each take an unbounded Integer index, so an account and a department can
    ''' be read for the same x.
    ''' </summary>
    Property lNLAcct(ByVal x As Integer) As Integer
    Property sNLDept(ByVal x As Integer) As String
    Property sUnused() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTANLDS
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' The only key combines sType then sCode. SearchByTypeCode takes the same arguments in the
    ''' same order.
    ''' </summary>
    Sub SearchByKey0(ByVal sType As String, ByVal sCode As String)
    Sub SearchByTypeCode(ByVal sType As String, ByVal sCode As String)
    Sub PopulateKey0()
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' The source must be the concrete MTANLDS class.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTANLDS) As Boolean
    Function Zap() As Boolean

End Interface

''' <summary>
''' The record interface has sType, sCode, sDesc, sNLDept and sUnused, but no lNLAcct.
''' </summary>
Public Interface IMTANLDSRecord

    Property sType() As String
    Property sCode() As String
    Property sDesc() As String
    Property sNLDept(ByVal x As Integer) As String
    Property sUnused() As String

    Function Clone() As IMTANLDSRecord

End Interface
