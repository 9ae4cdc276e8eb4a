''' <summary>
''' Declares the members a data table offers without knowledge of its fields: last error, CRC, name,
''' count and length, the eight Find methods, Update, Insert, Zap, ReIndex and Close. It has no
''' Open, key setup or field properties, so code holding only this interface works with a table that
''' is opened and positioned elsewhere. The table interfaces here declare these members themselves
''' rather than inheriting them.
''' </summary>
Public Interface ITASDataTable

  Function GetLastError() As Integer
  
  ' Properties
  ReadOnly Property CRC() As Integer
  ReadOnly Property TableName() As String
  ReadOnly Property Count() As Integer
  ReadOnly Property Length() As Integer
  
  ' Methods
  Function ReIndex() As Boolean
  Function Close() As Boolean
  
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
  Function Zap() As Boolean
  
End Interface
