Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Windows.Forms

''' <summary>
''' Each instance owns its own TASOBD_BtrieveModule. Every property reads or writes
''' aEntityRecord, the record object taken from that module, and Key 0 is built from two fields.
''' </summary>
Public Class MTASOBD
   Implements IMTASOBD
   Private mTBModule As TASOBD_BtrieveModule
   Friend aEntityRecord As TASOBD_EntityRecord

   Public Sub New()
      Try
         mTBModule = New TASOBD_BtrieveModule
         ' The cast throws InvalidCastException if the module hands back any other record type,
         ' and the Catch passes that on to the caller.
         aEntityRecord = CType(mTBModule.GetEntityRecord, TASOBD_EntityRecord)
      Catch ex As Exception
         Throw ex
      End Try
   End Sub

   ''' <summary>
   ''' Integer holds order numbers only up to 2,147,483,647.
   ''' </summary>
   Public Property lSONum() As Integer Implements IMTASOBD.lSONum
      Get
         Return aEntityRecord.lSONum
      End Get
      Set(ByVal Value As Integer)
         aEntityRecord.lSONum = Value
      End Set
   End Property

   ''' <summary>
   ''' Short holds line numbers only up to 32,767. Under Option Strict a caller must convert
   ''' explicitly, and CShort(40000) throws OverflowException.
   ''' </summary>
   Public Property iLine() As Short Implements IMTASOBD.iLine
      Get
         Return aEntityRecord.iLine
      End Get
      Set(ByVal Value As Short)
         aEntityRecord.iLine = Value
      End Set
   End Property

   Public Property sPCode() As String Implements IMTASOBD.sPCode
      Get
         Return aEntityRecord.sPCode
      End Get
      Set(ByVal Value As String)
         aEntityRecord.sPCode = Value
      End Set
   End Property

   Public Property sComplete() As String Implements IMTASOBD.sComplete
      Get
         Return aEntityRecord.sComplete
      End Get
      Set(ByVal Value As String)
         aEntityRecord.sComplete = Value
      End Set
   End Property

   Public Property sInvYN() As String Implements IMTASOBD.sInvYN
      Get
         Return aEntityRecord.sInvYN
      End Get
      Set(ByVal Value As String)
         aEntityRecord.sInvYN = Value
      End Set
   End Property

   ''' <summary>
   ''' Single keeps about seven significant digits, so 16777217 stored here reads back as
   ''' 16777216, and fractions such as 0.1 are not exact. This applies to every sng field in this
   ''' class.
   ''' </summary>
   Public Property sngQty() As Single Implements IMTASOBD.sngQty
      Get
         Return aEntityRecord.sngQty
      End Get
      Set(ByVal Value As Single)
         aEntityRecord.sngQty = Value
      End Set
   End Property

   Public Property sngBOQty() As Single Implements IMTASOBD.sngBOQty
      Get
         Return aEntityRecord.sngBOQty
      End Get
      Set(ByVal Value As Single)
         aEntityRecord.sngBOQty = Value
      End Set
   End Property

   Public Property sngShipQty() As Single Implements IMTASOBD.sngShipQty
      Get
         Return aEntityRecord.sngShipQty
      End Get
      Set(ByVal Value As Single)
         aEntityRecord.sngShipQty = Value
      End Set
   End Property

   Public Property sngInvdQty() As Single Implements IMTASOBD.sngInvdQty
      Get
         Return aEntityRecord.sngInvdQty
      End Get
      Set(ByVal Value As Single)
         aEntityRecord.sngInvdQty = Value
      End Set
   End Property

   ''' <summary>
   ''' When this interface is used through COM, the value crosses as an 8-byte currency scaled by
   ''' 10,000, so only four decimal places survive. For example, 2.71828 arrives as 2.7183. The
   ''' same holds for every Currency field in this class.
   ''' </summary>
   Public Property cUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOBD.cUnitPrice
      Get
         Return aEntityRecord.cUnitPrice
      End Get
      Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
         aEntityRecord.cUnitPrice = Value
      End Set
   End Property

   Public Property cUnitCost() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOBD.cUnitCost
      Get
         Return aEntityRecord.cUnitCost
      End Get
      Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
         aEntityRecord.cUnitCost = Value
      End Set
   End Property

   Public Property sngDiscPer() As Single Implements IMTASOBD.sngDiscPer
      Get
         Return aEntityRecord.sngDiscPer
      End Get
      Set(ByVal Value As Single)
         aEntityRecord.sngDiscPer = Value
      End Set
   End Property

   Public Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOBD.cDiscAmt
      Get
         Return aEntityRecord.cDiscAmt
      End Get
      Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
         aEntityRecord.cDiscAmt = Value
      End Set
   End Property

   ''' <summary>
   ''' This is a Short, like iDefVATRate and iInvVATRate, so the rate codes must stay within
   ''' -32,768 to 32,767.
   ''' </summary>
   Public Property iOrdVATRate() As Short Implements IMTASOBD.iOrdVATRate
      Get
         Return aEntityRecord.iOrdVATRate
      End Get
      Set(ByVal Value As Short)
         aEntityRecord.iOrdVATRate = Value
      End Set
   End Property

   Public Property iDefVATRate() As Short Implements IMTASOBD.iDefVATRate
      Get
         Return aEntityRecord.iDefVATRate
      End Get
      Set(ByVal Value As Short)
         aEntityRecord.iDefVATRate = Value
      End Set
   End Property

   Public Property cNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOBD.cNetAmt
      Get
         Return aEntityRecord.cNetAmt
      End Get
      Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
         aEntityRecord.cNetAmt = Value
      End Set
   End Property

   Public Property sDesc() As String Implements IMTASOBD.sDesc
      Get
         Return aEntityRecord.sDesc
      End Get
      Set(ByVal Value As String)
         aEntityRecord.sDesc = Value
      End Set
   End Property

   Public Property cCostAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOBD.cCostAmt
      Get
         Return aEntityRecord.cCostAmt
      End Get
      Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
         aEntityRecord.cCostAmt = Value
      End Set
   End Property

   Public Property sngGrWeight() As Single Implements IMTASOBD.sngGrWeight
      Get
         Return aEntityRecord.sngGrWeight
      End Get
      Set(ByVal Value As Single)
         aEntityRecord.sngGrWeight = Value
      End Set
   End Property

   Public Property lIntraKey() As Integer Implements IMTASOBD.lIntraKey
      Get
         Return aEntityRecord.lIntraKey
      End Get
      Set(ByVal Value As Integer)
         aEntityRecord.lIntraKey = Value
      End Set
   End Property

   Public Property sISCommCode() As String Implements IMTASOBD.sISCommCode
      Get
         Return aEntityRecord.sISCommCode
      End Get
      Set(ByVal Value As String)
         aEntityRecord.sISCommCode = Value
      End Set
   End Property

   Public Property sBinNum() As String Implements IMTASOBD.sBinNum
      Get
         Return aEntityRecord.sBinNum
      End Get
      Set(ByVal Value As String)
         aEntityRecord.sBinNum = Value
      End Set
   End Property

   Public Property sCommission() As String Implements IMTASOBD.sCommission
      Get
         Return aEntityRecord.sCommission
      End Get
      Set(ByVal Value As String)
         aEntityRecord.sCommission = Value
      End Set
   End Property

   Public Property sType() As String Implements IMTASOBD.sType
      Get
         Return aEntityRecord.sType
      End Get
      Set(ByVal Value As String)
         aEntityRecord.sType = Value
      End Set
   End Property

   Public Property sANACode() As String Implements IMTASOBD.sANACode
      Get
         Return aEntityRecord.sANACode
      End Get
      Set(ByVal Value As String)
         aEntityRecord.sANACode = Value
      End Set
   End Property

   Public Property sGSType() As String Implements IMTASOBD.sGSType
      Get
         Return aEntityRecord.sGSType
      End Get
      Set(ByVal Value As String)
         aEntityRecord.sGSType = Value
      End Set
   End Property

   Public Property sIsRetailOrder() As String Implements IMTASOBD.sIsRetailOrder
      Get
         Return aEntityRecord.sIsRetailOrder
      End Get
      Set(ByVal Value As String)
         aEntityRecord.sIsRetailOrder = Value
      End Set
   End Property

   Public Property iInvVATRate() As Short Implements IMTASOBD.iInvVATRate
      Get
         Return aEntityRecord.iInvVATRate
      End Get
      Set(ByVal Value As Short)
         aEntityRecord.iInvVATRate = Value
      End Set
   End Property

   Public Property cVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOBD.cVATAmt
      Get
         Return aEntityRecord.cVATAmt
      End Get
      Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
         aEntityRecord.cVATAmt = Value
      End Set
   End Property

   Public Property cRetailUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOBD.cRetailUnitPrice
      Get
         Return aEntityRecord.cRetailUnitPrice
      End Get
      Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
         aEntityRecord.cRetailUnitPrice = Value
      End Set
   End Property

   Public Property sIsRCSLItem() As String Implements IMTASOBD.sIsRCSLItem
      Get
         Return aEntityRecord.sIsRCSLItem
      End Get
      Set(ByVal Value As String)
         aEntityRecord.sIsRCSLItem = Value
      End Set
   End Property

   'Returns true if the nueric length of the record is the same as the numeric length of the entityrecord
   Public Function RecordLengthIsValid() As Boolean Implements IMTASOBD.RecordLengthIsValid
      ' A False result means the module and the record class report different lengths. Check it
      ' after Open, before relying on field values.
      Return mTBModule.Length = aEntityRecord.Length
   End Function

   Public Function GetLastError() As Integer Implements IMTASOBD.GetLastError
      ' Read this after a find, insert or update returns False, since the Boolean alone does
      ' not say why the call failed.
      Return mTBModule.GetLastError
   End Function

   Public Function Clone() As IMTASOBD Implements IMTASOBD.Clone
      ' The copy builds a fresh module of its own that this call never opens, so only field
      ' values carry over. The file, key and position stay with this instance.
      Dim rtnValue As New MTASOBD
      rtnValue.aEntityRecord.Record.PopulateFromRecord(aEntityRecord.Record)
      Return rtnValue
   End Function

   Public Function CRC() As Integer Implements IMTASOBD.CRC
      ' This is computed from the record held at the moment, so it changes whenever a find or
      ' insert replaces aEntityRecord. Take it again after those calls before comparing two
      ' values.
      Return aEntityRecord.Calculate_CRC
   End Function

   ''' <summary>
   ''' Returns the "Table Name" of the database table.
   ''' </summary>
   Public ReadOnly Property TableName() As String Implements IMTASOBD.TableName
      Get
         TableName = mTBModule.TableName
      End Get
   End Property

   ''' <summary>
   ''' Returns the "Count" of the database record.
   ''' </summary>
   Public ReadOnly Property Count() As Integer Implements IMTASOBD.Count
      Get
         Count = mTBModule.Count
      End Get
   End Property

   ''' <summary>
   ''' Returns the "Length" (within the database record).
   ''' </summary>
   Public ReadOnly Property Length() As Integer Implements IMTASOBD.Length
      Get
         Length = mTBModule.Length
      End Get
   End Property

   ''' <summary>
   ''' Re-Indexes the data stored in a file during execution of a program.
   ''' </summary>
   ''' <returns>True indicates reindex was successful.</returns>
   Public Function ReIndex() As Boolean Implements IMTASOBD.ReIndex
      Return mTBModule.ReIndex
   End Function

   ''' <summary>
   ''' Opens the database file for access (handles both read/write as well as read-only).
   ''' </summary>
   ''' <param name="DataPath">Path to the database file.</param>
   ''' <param name="FileName">Filename to be used to access the database file.</param>
   ''' <param name="OpenMode">Operational Mode which allows for Normal read/write (pass Nothing as OpenMode) or ReadOnly (pass Read as OpenMode) or Exclusive.</param>
   Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTASOBD.Open
      Return mTBModule.Open(DataPath, FileName, OpenMode, TrxID)
   End Function

   ''' <summary>
   ''' Closes the file.
   ''' </summary>
   Public Function Close() As Boolean Implements IMTASOBD.Close
      Return mTBModule.Close
   End Function

   ''' <summary>
   ''' Sets Key 0 for use with the Btrieve File Operations.
   ''' </summary>
   ''' <param name="lSONum">Value used for search.</param>
   ''' <param name="iLine">Value used for search.</param>
   Public Sub SearchByKey0(ByVal lSONum As Integer, ByVal iLine As Short) Implements IMTASOBD.SearchByKey0
      ' Key 0 needs both the order number and the line number. This only sets the key, and a
      ' Find method must follow before any record is read.
      mTBModule.SetKey0(lSONum, iLine)
   End Sub

   ''' <summary>
   ''' Alternative name for the function SearchByKey0(); found to be more meaningful for accounting developers.
   ''' </summary>
   ''' <param name="lSONum">Value used for search.</param>
   ''' <param name="iLine">Value used for search.</param>
   Public Sub SearchBySONumLine(ByVal lSONum As Integer, ByVal iLine As Short) Implements IMTASOBD.SearchBySONumLine
      ' This is the same call as SearchByKey0, so keep the two in step when either changes.
      mTBModule.SetKey0(lSONum, iLine)
   End Sub

   ''' <summary>
   ''' (Not Recommended for general use.)  This functionality is specifically used to "Populate the Key" with the contents of the record (standard Btrieve functionality).
   ''' </summary>
   Public Sub PopulateKey0() Implements IMTASOBD.PopulateKey0
      ' Set lSONum and iLine through their properties first, since both parts of the key are
      ' taken from the record's current contents.
      mTBModule.SetKey0()
   End Sub

   ''' <summary>
   ''' Sets Key 1 for use with the Btrieve File Operations.
   ''' </summary>
   ''' <param name="sPCode">Value used for search.</param>
   Public Sub SearchByKey1(ByVal sPCode As String) Implements IMTASOBD.SearchByKey1
      ' This only sets the product-code key. A Find method such as FindExact or FindNearest
      ' must follow before any record is read.
      mTBModule.SetKey1(sPCode)
   End Sub

   ''' <summary>
   ''' Alternative name for the function SearchByKey1(); found to be more meaningful for accounting developers.
   ''' </summary>
   ''' <param name="sPCode">Value used for search.</param>
   Public Sub SearchByPCode(ByVal sPCode As String) Implements IMTASOBD.SearchByPCode
      mTBModule.SetKey1(sPCode)
   End Sub

   ''' <summary>
   ''' (Not Recommended for general use.)  This functionality is specifically used to "Populate the Key" with the contents of the record (standard Btrieve functionality).
   ''' </summary>
   Public Sub PopulateKey1() Implements IMTASOBD.PopulateKey1
      ' Set sPCode through its property first, since the key is taken from the record's current
      ' contents.
      mTBModule.SetKey1()
   End Sub

   ''' <summary>
   ''' Sets Key 2 for use with the Btrieve File Operations.
   ''' </summary>
   ''' <param name="sComplete">Value used for search.</param>
   ''' <param name="sPCode">Value used for search.</param>
   Public Sub SearchByKey2(ByVal sComplete As String, ByVal sPCode As String) Implements IMTASOBD.SearchByKey2
      ' The arguments follow SetKey2's order, completion flag first and then product code. Both
      ' are String, so swapping them still compiles but builds a different key.
      mTBModule.SetKey2(sComplete, sPCode)
   End Sub

   ''' <summary>
   ''' Alternative name for the function SearchByKey2(); found to be more meaningful for accounting developers.
   ''' </summary>
   ''' <param name="sComplete">Value used for search.</param>
   ''' <param name="sPCode">Value used for search.</param>
   Public Sub SearchByCompletePCode(ByVal sComplete As String, ByVal sPCode As String) Implements IMTASOBD.SearchByCompletePCode
      ' This is the same call as SearchByKey2, with the same argument order. Keep the two in
      ' step when either changes.
      mTBModule.SetKey2(sComplete, sPCode)
   End Sub

   ''' <summary>
   ''' (Not Recommended for general use.)  This functionality is specifically used to "Populate the Key" with the contents of the record (standard Btrieve functionality).
   ''' </summary>
   Public Sub PopulateKey2() Implements IMTASOBD.PopulateKey2
      ' Set sComplete and sPCode through their properties first, since both parts of the key
      ' are taken from the record's current contents.
      mTBModule.SetKey2()
   End Sub

   ''' <summary>
   ''' Sets Key 3 for use with the Btrieve File Operations.
   ''' </summary>
   ''' <param name="sBinNum">Value used for search.</param>
   Public Sub SearchByKey3(ByVal sBinNum As String) Implements IMTASOBD.SearchByKey3
      ' This only sets the bin-number key. A Find method must follow before any record is read.
      mTBModule.SetKey3(sBinNum)
   End Sub

   ''' <summary>
   ''' Alternative name for the function SearchByKey3(); found to be more meaningful for accounting developers.
   ''' </summary>
   ''' <param name="sBinNum">Value used for search.</param>
   Public Sub SearchByBinNum(ByVal sBinNum As String) Implements IMTASOBD.SearchByBinNum
      mTBModule.SetKey3(sBinNum)
   End Sub

   ''' <summary>
   ''' (Not Recommended for general use.)  This functionality is specifically used to "Populate the Key" with the contents of the record (standard Btrieve functionality).
   ''' </summary>
   Public Sub PopulateKey3() Implements IMTASOBD.PopulateKey3
      mTBModule.SetKey3()
   End Sub

   Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOBD.FindLessOrEqual
      ' The record is fetched again whether or not the find succeeded, so test the return value
      ' before reading any property. This holds for every Find method below.
      FindLessOrEqual = mTBModule.FindLessOrEqual(LockType)
      aEntityRecord = CType(mTBModule.GetEntityRecord, TASOBD_EntityRecord)
   End Function

   Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOBD.FindLessThan
      FindLessThan = mTBModule.FindLessThan(LockType)
      aEntityRecord = CType(mTBModule.GetEntityRecord, TASOBD_EntityRecord)
   End Function

   Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOBD.FindLast
      FindLast = mTBModule.FindLast(LockType)
      aEntityRecord = CType(mTBModule.GetEntityRecord, TASOBD_EntityRecord)
   End Function

   Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOBD.FindPrevious
      FindPrevious = mTBModule.FindPrevious(LockType)
      aEntityRecord = CType(mTBModule.GetEntityRecord, TASOBD_EntityRecord)
   End Function

   Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOBD.FindExact
      FindExact = mTBModule.FindExact(LockType)
      aEntityRecord = CType(mTBModule.GetEntityRecord, TASOBD_EntityRecord)
   End Function

   Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOBD.FindNext
      FindNext = mTBModule.FindNext(LockType)
      aEntityRecord = CType(mTBModule.GetEntityRecord, TASOBD_EntityRecord)
   End Function

   Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOBD.FindFirst
      FindFirst = mTBModule.FindFirst(LockType)
      aEntityRecord = CType(mTBModule.GetEntityRecord, TASOBD_EntityRecord)
   End Function

   Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOBD.FindNearest
      FindNearest = mTBModule.FindNearest(LockType)
      aEntityRecord = CType(mTBModule.GetEntityRecord, TASOBD_EntityRecord)
   End Function

   Public Function Update() As Boolean Implements IMTASOBD.Update
      ' Unlike Insert, this leaves aEntityRecord in place and writes whatever the module holds.
      Return mTBModule.Update
   End Function

   Public Function Insert() As Boolean Implements IMTASOBD.Insert
      ' Insert goes through InsertFromSimilarTable, so a line entered on this wrapper and one
      ' copied from another wrapper take the same path.
      Return InsertFromSimilarTable(Me)
   End Function

   Public Function InsertFromSimilarTable(ByVal Table As MTASOBD) As Boolean Implements IMTASOBD.InsertFromSimilarTable
      ' A clone is handed over rather than Table's own record, so the source wrapper keeps its
      ' own aEntityRecord object even when Table is another instance.
      mTBModule.SetEntityRecord(Table.aEntityRecord.Clone)
      InsertFromSimilarTable = mTBModule.Insert
      ' This is replaced even when the insert fails, so an earlier reference to aEntityRecord
      ' may no longer be the record this wrapper uses.
      aEntityRecord = CType(mTBModule.GetEntityRecord, TASOBD_EntityRecord)
   End Function

   ''' <summary>
   ''' Zap command can be used to delete all records of a database that is not empty
   ''' </summary>
   Public Function Zap() As Boolean Implements IMTASOBD.Zap
      ' This removes every order line in the table in one call. Nothing here asks for
      ' confirmation, so callers must guard it.
      Return mTBModule.Zap()
   End Function

End Class
