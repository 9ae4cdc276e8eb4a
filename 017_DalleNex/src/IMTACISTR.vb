' Declares a table contract with three record properties and a single key, Key0 on dActiveDate,
' paired with SearchByActiveDate and PopulateKey0. The usual open, navigation and write members
' follow, all returning Boolean.
Imports System.Runtime.InteropServices

Public Interface IMTACISTR
    Property dActiveDate() As Integer
    ''' <summary>
    ''' sngLRPerc and sngHRPerc are Single, holding about seven significant digits. A value such as
    ''' 0.2 is stored as the nearest binary fraction rather than exactly, so comparisons need a
    ''' tolerance.
    ''' </summary>
    Property sngLRPerc() As Single
    Property sngHRPerc() As Single
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTACISTR
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0(ByVal dActiveDate As Integer)
    Sub SearchByActiveDate(ByVal dActiveDate As Integer)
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
    Function InsertFromSimilarTable(ByVal Table As DalleNex.MTACISTR) As Boolean
    Function Zap() As Boolean
End Interface
