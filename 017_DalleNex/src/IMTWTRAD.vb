' Declares the table operations for a thirty-nine-field record that mixes strings, Short and
' Integer numbers, Single rates and quantities, and four Decimal amounts marshalled as COM
' Currency through the imported interop attributes. IMTWTRADRecord repeats the fields with Clone.
' Both keys are built only from string fields: key 0 has eight, and key 1 is its first seven,
' without sOrigin. As in the other table interfaces, a key is set from arguments by SearchByKeyN
' or its long-named twin, or from the object's own fields by PopulateKeyN, before the lock-only
' Find methods run.
Imports System.Runtime.InteropServices

Public Interface IMTWTRAD

  ''' <summary>
  ''' sRetDate is a String, while dGMVDate, dInvDate and dChgDate further down are Integers, so the
  ''' two kinds need converting before they can be compared.
  ''' </summary>
  Property sRetDate() As String
  ''' <summary>
  ''' iRetPage, iRetLine and iOrdLine are Short (-32768 to 32767), whereas lOrdNum, lBatch and
  ''' lIntraKey are Integer.
  ''' </summary>
  Property iRetPage() As Short
  Property iRetLine() As Short
  Property sBranch() As String
  Property sAD() As String
  Property sCode() As String
  Property sPeriod() As String
  Property iOrdLine() As Short
  Property lOrdNum() As Integer
  Property lBatch() As Integer
  Property lIntraKey() As Integer
  Property sISCommCode() As String
  Property sCurCode() As String
  Property sCurSource() As String
  ''' <summary>
  ''' sngRate and sngEMURate are Single and keep about seven significant digits, so 1.23456789 reads
  ''' back as about 1.234568.
  ''' </summary>
  Property sngRate() As Single
  ''' <summary>
  ''' cAmt, cFAmt, cReval and cEMUAmt cross to unmanaged code as 64-bit integers scaled by 10,000,
  ''' keeping four decimal places within about plus or minus 922,337,203,685,477.
  ''' </summary>
  Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cFAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cReval() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cEMUAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property sngEMURate() As Single
  Property sDelTerms() As String
  Property sTrxType1() As String
  Property lNetMass() As Integer
  Property lISSuppUnits() As Integer
  Property sTrxType2() As String
  Property sDestination() As String
  Property sMode() As String
  Property sOrigin() As String
  Property lNoConsign() As Integer
  Property sTradRef() As String
  Property sDesc() As String
  Property sInclSSD() As String
  Property sngQty() As Single
  Property sGMV() As String
  Property dGMVDate() As Integer
  Property dInvDate() As Integer
  Property dChgDate() As Integer
  Property sChgWho() As String
  Property sUnused() As String

  Function RecordLengthIsValid() As Boolean

  Function GetLastError() As Integer
  
  ' Methods
  Function Clone() As IMTWTRAD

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
  Sub SearchByKey0(ByVal sAD As String, ByVal sDestination As String, ByVal sISCommCode As String, ByVal sDelTerms As String, ByVal sTrxType1 As String, ByVal sTrxType2 As String, ByVal sMode As String, ByVal sOrigin As String)
  ''' <summary>
  ''' Same eight parameters as SearchByKey0; the name lists the fields in key order.
  ''' </summary>
  Sub SearchByADDestinationISCommCodeDelTermsTrxType1TrxType2ModeOrigin(ByVal sAD As String, ByVal sDestination As String, ByVal sISCommCode As String, ByVal sDelTerms As String, ByVal sTrxType1 As String, ByVal sTrxType2 As String, ByVal sMode As String, ByVal sOrigin As String)
  Sub PopulateKey0()


  ' Key 1 Functions
  Sub SearchByKey1(ByVal sAD As String, ByVal sDestination As String, ByVal sISCommCode As String, ByVal sDelTerms As String, ByVal sTrxType1 As String, ByVal sTrxType2 As String, ByVal sMode As String)
  Sub SearchByADDestinationISCommCodeDelTermsTrxType1TrxType2Mode(ByVal sAD As String, ByVal sDestination As String, ByVal sISCommCode As String, ByVal sDelTerms As String, ByVal sTrxType1 As String, ByVal sTrxType2 As String, ByVal sMode As String)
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
  ''' Takes the concrete MTWTRAD class, not IMTWTRAD.
  ''' </summary>
  Function InsertFromSimilarTable(ByVal Table As MTWTRAD) As Boolean

  ' Other Methods
  Function Zap() As Boolean

End Interface

''' <summary>
''' Lists the same thirty-nine fields in the same order, with Clone as its only method.
''' </summary>
Public Interface IMTWTRADRecord

  Property sRetDate() As String
  Property iRetPage() As Short
  Property iRetLine() As Short
  Property sBranch() As String
  Property sAD() As String
  Property sCode() As String
  Property sPeriod() As String
  Property iOrdLine() As Short
  Property lOrdNum() As Integer
  Property lBatch() As Integer
  Property lIntraKey() As Integer
  Property sISCommCode() As String
  Property sCurCode() As String
  Property sCurSource() As String
  Property sngRate() As Single
  Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cFAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cReval() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cEMUAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property sngEMURate() As Single
  Property sDelTerms() As String
  Property sTrxType1() As String
  Property lNetMass() As Integer
  Property lISSuppUnits() As Integer
  Property sTrxType2() As String
  Property sDestination() As String
  Property sMode() As String
  Property sOrigin() As String
  Property lNoConsign() As Integer
  Property sTradRef() As String
  Property sDesc() As String
  Property sInclSSD() As String
  Property sngQty() As Single
  Property sGMV() As String
  Property dGMVDate() As Integer
  Property dInvDate() As Integer
  Property dChgDate() As Integer
  Property sChgWho() As String
  Property sUnused() As String

  Function Clone() As IMTWTRADRecord

End Interface
