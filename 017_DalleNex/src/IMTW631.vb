''' <summary>
''' Declares the table operations for records with just two fields, the string sSlsp and the Integer
''' lSONum, plus IMTW631Record with those fields and Clone. Its single key, key 0, combines both
''' fields in that order. It is set either from arguments by SearchByKey0 or its twin
''' SearchBySlspSONum, or from the object's own fields by PopulateKey0, and the lock-only Find
''' methods then act on it.
''' </summary>
Public Interface IMTW631

  Property sSlsp() As String
  Property lSONum() As Integer

  Function RecordLengthIsValid() As Boolean

  Function GetLastError() As Integer
  
  ' Methods
  Function Clone() As IMTW631

  ' Properties
  Function CRC() As Integer
  ReadOnly Property TableName() As String
  ReadOnly Property Count() As Integer
  ReadOnly Property Length() As Integer

  ' Methods
  Function ReIndex() As Boolean

  ' Open/Close
  Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
  Function Close() As Boolean

  ' Key 0 Functions
  Sub SearchByKey0(ByVal sSlsp As String, ByVal lSONum As Integer)
  ''' <summary>
  ''' Same parameters and order as SearchByKey0; only the name differs.
  ''' </summary>
  Sub SearchBySlspSONum(ByVal sSlsp As String, ByVal lSONum As Integer)
  Sub PopulateKey0()

  ' Find Methods
  Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
  Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
  Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
  Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
  Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
  Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
  Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
  Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

  ' Update/Insert Methods
  Function Update() As Boolean
  Function Insert() As Boolean
  ''' <summary>
  ''' Takes the concrete MTW631 class, not IMTW631.
  ''' </summary>
  Function InsertFromSimilarTable(ByVal Table As MTW631) As Boolean

  ' Other Methods
  Function Zap() As Boolean

End Interface

Public Interface IMTW631Record

  Property sSlsp() As String
  Property lSONum() As Integer

  Function Clone() As IMTW631Record

End Interface
