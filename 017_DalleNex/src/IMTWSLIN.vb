' Declares the table operations for a thirty-seven-field record: string codes and text, Integer
' fields prefixed d and l, Short line numbers, Single quantities and rates, and six Decimal
' amounts marshalled as COM Currency, which is why the interop namespace is imported.
' IMTWSLINRecord repeats the fields with Clone. Five keys are defined. Each is set from arguments
' through SearchByKeyN or its longer-named twin, or from the object's current fields through
' PopulateKeyN, and the Find methods, taking only a lock option, work from that key.
Imports System.Runtime.InteropServices

Public Interface IMTWSLIN

  Property sCode() As String
  Property sSlsp() As String
  Property sType() As String
  Property sIO() As String
  Property dBatchDate() As Integer
  Property lInvNum() As Integer
  ''' <summary>
  ''' iInvLine, iBatchLine and iOrdLine are Short, so each stays within -32768 to 32767, unlike the
  ''' Integer lInvNum, lBatch and lOrdNum.
  ''' </summary>
  Property iInvLine() As Short
  Property sPCat() As String
  Property sPCode() As String
  Property sDesc() As String
  Property sByteAlign() As String
  ''' <summary>
  ''' Each Currency amount crosses to unmanaged code as an integer scaled by 10,000; a value of 2.50
  ''' travels as 25000, and anything past four decimal places is lost.
  ''' </summary>
  Property cUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cUnitCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cLineDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
  ''' <summary>
  ''' sngLineDiscPerc is a Single while cLineDiscAmt is a Currency Decimal; nothing in these
  ''' signatures links the two.
  ''' </summary>
  Property sngLineDiscPerc() As Single
  Property sngOrdQty() As Single
  Property sngTDQty() As Single
  Property sngNowQty() As Single
  Property sngBOQty() As Single
  Property cCostAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
  ''' <summary>
  ''' There are two VAT-named fields, the Single sngVatRate and the Short iVATRate; the interface
  ''' keeps both and does not relate them.
  ''' </summary>
  Property sngVatRate() As Single
  Property lBatch() As Integer
  Property iBatchLine() As Short
  Property lOrdNum() As Integer
  Property iOrdLine() As Short
  Property iVATRate() As Short
  Property sPMS() As String
  Property sCommission() As String
  Property sGMV() As String
  Property sChgWho() As String
  Property sMarketCode() As String
  Property sUserComplete() As String
  Property sUpdatedStock() As String
  Property dInvDate() As Integer
  Property sGSType() As String

  Function RecordLengthIsValid() As Boolean

  Function GetLastError() As Integer
  
  ' Methods
  Function Clone() As IMTWSLIN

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
  Sub SearchByKey0(ByVal sPCat As String, ByVal sPCode As String)
  Sub SearchByPCatPCode(ByVal sPCat As String, ByVal sPCode As String)
  Sub PopulateKey0()


  ' Key 1 Functions
  Sub SearchByKey1(ByVal sCode As String, ByVal sPCat As String, ByVal sPCode As String)
  Sub SearchByCodePCatPCode(ByVal sCode As String, ByVal sPCat As String, ByVal sPCode As String)
  Sub PopulateKey1()


  ' Key 2 Functions
  Sub SearchByKey2(ByVal cNetAmt As Decimal, ByVal sCode As String, ByVal sPMS As String)
  Sub SearchByNetAmtCodePMS(ByVal cNetAmt As Decimal, ByVal sCode As String, ByVal sPMS As String)
  Sub PopulateKey2()


  ' Key 3 Functions
  Sub SearchByKey3(ByVal sCode As String, ByVal sPMS As String)
  Sub SearchByCodePMS(ByVal sCode As String, ByVal sPMS As String)
  Sub PopulateKey3()


  ' Key 4 Functions
  Sub SearchByKey4(ByVal sMarketCode As String, ByVal sCode As String, ByVal dBatchDate As Integer, ByVal lInvNum As Integer)
  Sub SearchByMarketCodeCodeBatchDateInvNum(ByVal sMarketCode As String, ByVal sCode As String, ByVal dBatchDate As Integer, ByVal lInvNum As Integer)
  Sub PopulateKey4()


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
  ''' Takes the concrete MTWSLIN class, not IMTWSLIN.
  ''' </summary>
  Function InsertFromSimilarTable(ByVal Table As MTWSLIN) As Boolean

  ' Other Methods
  Function Zap() As Boolean

End Interface

''' <summary>
''' Lists the same thirty-seven fields in the same order, but none of the open, key, find or write
''' members.
''' </summary>
Public Interface IMTWSLINRecord

  Property sCode() As String
  Property sSlsp() As String
  Property sType() As String
  Property sIO() As String
  Property dBatchDate() As Integer
  Property lInvNum() As Integer
  Property iInvLine() As Short
  Property sPCat() As String
  Property sPCode() As String
  Property sDesc() As String
  Property sByteAlign() As String
  Property cUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cUnitCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cLineDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property sngLineDiscPerc() As Single
  Property sngOrdQty() As Single
  Property sngTDQty() As Single
  Property sngNowQty() As Single
  Property sngBOQty() As Single
  Property cCostAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property sngVatRate() As Single
  Property lBatch() As Integer
  Property iBatchLine() As Short
  Property lOrdNum() As Integer
  Property iOrdLine() As Short
  Property iVATRate() As Short
  Property sPMS() As String
  Property sCommission() As String
  Property sGMV() As String
  Property sChgWho() As String
  Property sMarketCode() As String
  Property sUserComplete() As String
  Property sUpdatedStock() As String
  Property dInvDate() As Integer
  Property sGSType() As String

  Function Clone() As IMTWSLINRecord

End Interface
