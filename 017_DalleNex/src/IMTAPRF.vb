' Declares one table of user, form and control-value rows, with members that open it, position on
' its single key, and read, write and maintain it. The Find members take only a lock type, so the
' key they use must already be held on the object from earlier calls such as SearchByKey0 or
' PopulateKey0. Option Strict Off lets this file use late binding and implicit narrowing
' conversions.
Option Strict Off
Option Explicit On

Public Interface IMTAPRF

  Property sUserCode() As String
  Property sFormName() As String
  Property sRemember() As String
  Property lControlType(ByVal x As Integer) As Integer
  Property lControlIndex(ByVal x As Integer) As Integer
  Property sControlValue(ByVal x As Integer) As String

  Function RecordLengthIsValid() As Boolean
  Function GetLastError() As Integer

  Function Clone() As IMTAPRF

  Function CRC() As Integer

  ReadOnly Property TableName() As String
  ReadOnly Property Count() As Integer
  ReadOnly Property Length() As Integer

  Function ReIndex() As Boolean

  Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
  Function Close() As Boolean

  'Key 0 - sUserCode + sFormName
  Sub SearchByKey0(ByVal sUserCode As String, ByVal sFormName As String)
  Sub SearchByUserCodeFormName(ByVal sUserCode As String, ByVal sFormName As String)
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
  ''' Takes the concrete DalleNex.MTAPRF class rather than IMTAPRF, so another implementation of
  ''' this interface cannot be passed.
  ''' </summary>
  Function InsertFromSimilarTable(ByVal Table As DalleNex.MTAPRF) As Boolean
  Function Zap() As Boolean

End Interface
