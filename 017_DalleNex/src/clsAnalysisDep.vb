' Declares a table interface for department rows with a single key on sNLDept, and a record
' interface holding only the code and description. Find functions take just an optional btrLock,
' so the value they look for has to be set on the object beforehand through its properties or
' search subs. Boolean results pair with GetLastError for an Integer status.
Option Strict Off
Option Explicit On
Public Interface IMTANLDEP

    Property sNLDept() As String
    Property sDescription() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTANLDEP
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' SearchByKey0 and SearchByNLDept take the same single string, since the department code is
    ''' the only key.
    ''' </summary>
    Sub SearchByKey0(ByVal sNLDept As String)
    Sub SearchByNLDept(ByVal sNLDept As String)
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
    ''' Takes the concrete MTANLDEP class rather than the interface.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTANLDEP) As Boolean
    Function Zap() As Boolean

End Interface

''' <summary>
''' The record interface has the same two fields as the table interface, with Clone returning the
''' record type.
''' </summary>
Public Interface IMTANLDEPRecord

    Property sNLDept() As String
    Property sDescription() As String

    Function Clone() As IMTANLDEPRecord

End Interface
