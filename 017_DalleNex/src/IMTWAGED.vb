' Declares the table operations for records of three fields, sUserCode, lBatch and the
' Currency-marshalled cRemBal, plus IMTWAGEDRecord with the same fields and Clone. Key 0 is lBatch
' alone, while key 1 puts sUserCode ahead of lBatch. Either key is set from arguments by its
' SearchBy pair or from the object's fields by PopulateKey0 or PopulateKey1. The import supplies
' MarshalAs and UnmanagedType.
Imports System.Runtime.InteropServices

Public Interface IMTWAGED

  Property sUserCode() As String
  Property lBatch() As Integer
  ''' <summary>
  ''' Currency marshalling sends the Decimal as the 64-bit COM currency type scaled by 10,000, so
  ''' digits past the fourth decimal place do not survive and the range is about plus or minus
  ''' 922,337,203,685,477.5807.
  ''' </summary>
  Property cRemBal() As <MarshalAs(UnmanagedType.Currency)> Decimal

  Function RecordLengthIsValid() As Boolean

  Function GetLastError() As Integer
  
  ' Methods
  Function Clone() As IMTWAGED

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
  Sub SearchByKey0(ByVal lBatch As Integer)
  Sub SearchByBatch(ByVal lBatch As Integer)
  Sub PopulateKey0()


  ' Key 1 Functions
  Sub SearchByKey1(ByVal sUserCode As String, ByVal lBatch As Integer)
  Sub SearchByUserCodeBatch(ByVal sUserCode As String, ByVal lBatch As Integer)
  Sub PopulateKey1()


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
  ''' Takes the concrete MTWAGED class, not IMTWAGED.
  ''' </summary>
  Function InsertFromSimilarTable(ByVal Table As MTWAGED) As Boolean

  ' Other Methods
  Function Zap() As Boolean

End Interface

Public Interface IMTWAGEDRecord

  Property sUserCode() As String
  Property lBatch() As Integer
  ''' <summary>
  ''' The record interface marks cRemBal with the same Currency attribute as the table interface.
  ''' </summary>
  Property cRemBal() As <MarshalAs(UnmanagedType.Currency)> Decimal

  Function Clone() As IMTWAGEDRecord

End Interface
