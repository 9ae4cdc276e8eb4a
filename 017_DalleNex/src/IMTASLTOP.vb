' Sets out a table whose records hold one string code and three money totals, searchable through
' four keys: key 0 on the code and keys 1 to 3 on each money field. Each key has three members: a
' SearchByKeyN method, an alias named after its field that takes the same argument, and a
' PopulateKeyN with no argument. Open, the Find methods, Update and Insert have the same
' signatures as in the other table interfaces.
Imports System.Runtime.InteropServices

Public Interface IMTASLTOP


  ReadOnly Property TableName() As String
  ReadOnly Property Count() As Integer
  ReadOnly Property Length() As Integer
  Function ReIndex() As Boolean
  Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
  Function Close() As Boolean
  Sub SearchByKey0(ByVal sSLCode As String)
  Sub SearchBySLCode(ByVal sSLCode As String)
  Sub PopulateKey0()
  ''' <summary>
  ''' Keys 1 to 3 take a plain Decimal argument, even though the matching properties are marshalled
  ''' as Currency.
  ''' </summary>
  Sub SearchByKey1(ByVal cOSBal As Decimal)
  Sub SearchByOSBal(ByVal cOSBal As Decimal)
  Sub PopulateKey1()
  Sub SearchByKey2(ByVal cYTDSales As Decimal)
  Sub SearchByYTDSales(ByVal cYTDSales As Decimal)
  Sub PopulateKey2()
  Sub SearchByKey3(ByVal cLifetimeSales As Decimal)
  Sub SearchByLifetimeSales(ByVal cLifetimeSales As Decimal)
  Sub PopulateKey3()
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
  ''' Takes the concrete MTASLTOP class, not the interface.
  ''' </summary>
  Function InsertFromSimilarTable(ByVal Table As MTASLTOP) As Boolean


  Function Zap() As Boolean
  Property sSLCode() As String
  Property cOSBal() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cYTDSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cLifetimeSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property sUnused() As String

  Function RecordLengthIsValid() As Boolean
  Function GetLastError() As Integer
  Function Clone() As IMTASLTOP
  Function CRC() As Integer

End Interface
