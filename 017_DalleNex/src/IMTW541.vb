''' <summary>
''' Declares the operations on a table whose records hold fourteen fields of strings, Integers and
''' Singles, plus IMTW541Record, which repeats those fields with only a Clone. The table object
''' exposes one record's fields as its own properties. Each of its four keys can be set from
''' explicit values by SearchByKeyN, or by PopulateKeyN, which takes no arguments and so can only
''' draw on the object's own state. The Find methods take nothing but a lock option, so the record
''' they reach depends on that earlier key setup. Open needs the data path, while FileName, OpenMode
''' and TrxID are optional.
''' </summary>
Public Interface IMTW541

  Property lSONum() As Integer
  Property sCCode() As String
  Property sName() As String
  Property sPCode() As String
  Property dSODate() As Integer
  Property sSODesc() As String
  Property sngQty() As Single
  Property sCustOrd() As String
  Property sngBOQty() As Single
  Property sngShipQty() As Single
  Property sngInvdQty() As Single
  Property sDesc() As String
  Property dDateSent() As Integer
  Property lBatch() As Integer

  Function RecordLengthIsValid() As Boolean

  Function GetLastError() As Integer
  
  ' Methods
  Function Clone() As IMTW541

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
  Sub SearchByKey0(ByVal sCCode As String, ByVal lSONum As Integer)
  ''' <summary>
  ''' Takes the same parameters as SearchByKey0 in the same order; the name spells out the key's
  ''' fields.
  ''' </summary>
  Sub SearchByCCodeSONum(ByVal sCCode As String, ByVal lSONum As Integer)
  Sub PopulateKey0()


  ' Key 1 Functions
  Sub SearchByKey1(ByVal sPCode As String, ByVal lSONum As Integer)
  Sub SearchByPCodeSONum(ByVal sPCode As String, ByVal lSONum As Integer)
  Sub PopulateKey1()


  ' Key 2 Functions
  Sub SearchByKey2(ByVal lSONum As Integer)
  Sub SearchBySONum(ByVal lSONum As Integer)
  Sub PopulateKey2()


  ' Key 3 Functions
  Sub SearchByKey3(ByVal dSODate As Integer, ByVal lSONum As Integer)
  Sub SearchBySODateSONum(ByVal dSODate As Integer, ByVal lSONum As Integer)
  Sub PopulateKey3()

  ' Find Methods
  Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
  ''' <summary>
  ''' Every Find returns a Boolean and defaults LockType to btrLock.None, whose value is 0.
  ''' </summary>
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
  ''' Takes the concrete MTW541 class rather than the interface, so a caller needs that class to use
  ''' it.
  ''' </summary>
  Function InsertFromSimilarTable(ByVal Table As MTW541) As Boolean

  ' Other Methods
  Function Zap() As Boolean

End Interface

Public Interface IMTW541Record

  Property lSONum() As Integer
  Property sCCode() As String
  Property sName() As String
  Property sPCode() As String
  Property dSODate() As Integer
  Property sSODesc() As String
  Property sngQty() As Single
  Property sCustOrd() As String
  Property sngBOQty() As Single
  Property sngShipQty() As Single
  Property sngInvdQty() As Single
  Property sDesc() As String
  Property dDateSent() As Integer
  Property lBatch() As Integer

  ''' <summary>
  ''' Returns the record interface, not IMTW541, so the copy carries the fields without the open,
  ''' key or find members.
  ''' </summary>
  Function Clone() As IMTW541Record

End Interface
