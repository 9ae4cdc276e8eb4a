Option Strict On

Imports System.Runtime.InteropServices
Imports System.Windows.Forms

''' <summary>
''' Each instance owns its own TASLTOP_BtrieveModule. Every property reads or writes
''' aEntityRecord, the record object taken from that module.
''' </summary>
Public Class MTASLTOP
   Implements IMTASLTOP
   Private mTBModule As TASLTOP_BtrieveModule
   Friend aEntityRecord As TASLTOP_EntityRecord

   Public Sub New()
      Try
         mTBModule = New TASLTOP_BtrieveModule
         ' The cast throws InvalidCastException if the module hands back any other record type,
         ' and the Catch passes that on to the caller.
         aEntityRecord = CType(mTBModule.GetEntityRecord, TASLTOP_EntityRecord)
      Catch ex As Exception
         Throw ex
      End Try
   End Sub

   Public Property sSLCode() As String Implements IMTASLTOP.sSLCode
      Get
         Return aEntityRecord.sSLCode
      End Get
      Set(ByVal Value As String)
         aEntityRecord.sSLCode = Value
      End Set
   End Property

   ''' <summary>
   ''' When this interface is used through COM, the value crosses as an 8-byte currency scaled by
   ''' 10,000, so only four decimal places survive. For example, 12.34567 arrives as 12.3457, and
   ''' the range ends near plus or minus 922 trillion. The same holds for the other Currency
   ''' fields.
   ''' </summary>
   Public Property cOSBal() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLTOP.cOSBal
      Get
         Return aEntityRecord.cOSBal
      End Get
      Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
         aEntityRecord.cOSBal = Value
      End Set
   End Property

   Public Property cYTDSales() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLTOP.cYTDSales
      Get
         Return aEntityRecord.cYTDSales
      End Get
      Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
         aEntityRecord.cYTDSales = Value
      End Set
   End Property

   Public Property cLifetimeSales() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLTOP.cLifetimeSales
      Get
         Return aEntityRecord.cLifetimeSales
      End Get
      Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
         aEntityRecord.cLifetimeSales = Value
      End Set
   End Property

   Public Property sUnused() As String Implements IMTASLTOP.sUnused
      Get
         Return aEntityRecord.sUnused
      End Get
      Set(ByVal Value As String)
         aEntityRecord.sUnused = Value
      End Set
   End Property

   'Returns true if the nueric length of the record is the same as the numeric length of the entityrecord
   Public Function RecordLengthIsValid() As Boolean Implements IMTASLTOP.RecordLengthIsValid
      ' A False result means the module and the record class report different lengths. Check it
      ' after Open, before relying on field values.
      Return mTBModule.Length = aEntityRecord.Length
   End Function

   Public Function GetLastError() As Integer Implements IMTASLTOP.GetLastError
      ' Read this after a find, insert or update returns False, since the Boolean alone does
      ' not say why the call failed.
      Return mTBModule.GetLastError
   End Function

   Public Function Clone() As IMTASLTOP Implements IMTASLTOP.Clone
      ' The copy builds a fresh module of its own that this call never opens, so only field
      ' values carry over. The file, key and position stay with this instance.
      Dim rtnValue As New MTASLTOP
      rtnValue.aEntityRecord.Record.PopulateFromRecord(aEntityRecord.Record)
      Return rtnValue
   End Function

   Public Function CRC() As Integer Implements IMTASLTOP.CRC
      ' This is computed from the record held at the moment, so it changes whenever a find or
      ' insert replaces aEntityRecord. Take it again after those calls before comparing two
      ' values.
      Return aEntityRecord.Calculate_CRC
   End Function

   ''' <summary>
   ''' Returns the "Table Name" of the database table.
   ''' </summary>
   Public ReadOnly Property TableName() As String Implements IMTASLTOP.TableName
      Get
         TableName = mTBModule.TableName
      End Get
   End Property

   ''' <summary>
   ''' Returns the "Count" of the database record.
   ''' </summary>
   Public ReadOnly Property Count() As Integer Implements IMTASLTOP.Count
      Get
         Count = mTBModule.Count
      End Get
   End Property

   ''' <summary>
   ''' Returns the "Length" (within the database record).
   ''' </summary>
   Public ReadOnly Property Length() As Integer Implements IMTASLTOP.Length
      Get
         Length = mTBModule.Length
      End Get
   End Property

   ''' <summary>
   ''' Re-Indexes the data stored in a file during execution of a program.
   ''' </summary>
   ''' <returns>True indicates reindex was successful.</returns>
   Public Function ReIndex() As Boolean Implements IMTASLTOP.ReIndex
      Return mTBModule.ReIndex
   End Function

   ''' <summary>
   ''' Opens the database file for access (handles both read/write as well as read-only).
   ''' </summary>
   ''' <param name="DataPath">Path to the database file.</param>
   ''' <param name="FileName">Filename to be used to access the database file.</param>
   ''' <param name="OpenMode">Operational Mode which allows for Normal read/write (pass Nothing as OpenMode) or ReadOnly (pass Read as OpenMode) or Exclusive.</param>
   Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTASLTOP.Open
      Return mTBModule.Open(DataPath, FileName, OpenMode, TrxID)
   End Function

   ''' <summary>
   ''' Closes the file.
   ''' </summary>
   Public Function Close() As Boolean Implements IMTASLTOP.Close
      Return mTBModule.Close
   End Function

   ''' <summary>
   ''' Sets Key 0 for use with the Btrieve File Operations.
   ''' </summary>
   ''' <param name="sSLCode">Value used for search.</param>
   Public Sub SearchByKey0(ByVal sSLCode As String) Implements IMTASLTOP.SearchByKey0
      ' This only sets the key value. A Find method such as FindExact or FindNearest must
      ' follow before any record is read.
      mTBModule.SetKey0(sSLCode)
   End Sub

   ''' <summary>
   ''' Alternative name for the function SearchByKey0(); found to be more meaningful for accounting developers.
   ''' </summary>
   ''' <param name="sSLCode">Value used for search.</param>
   Public Sub SearchBySLCode(ByVal sSLCode As String) Implements IMTASLTOP.SearchBySLCode
      ' This is the same call as SearchByKey0, so keep the two in step when either changes.
      mTBModule.SetKey0(sSLCode)
   End Sub

   ''' <summary>
   ''' (Not Recommended for general use.)  This functionality is specifically used to "Populate the Key" with the contents of the record (standard Btrieve functionality).
   ''' </summary>
   Public Sub PopulateKey0() Implements IMTASLTOP.PopulateKey0
      ' Set the key field through its property first, since the key is taken from the record's
      ' current contents.
      mTBModule.SetKey0()
   End Sub

   ''' <summary>
   ''' Sets Key 1 for use with the Btrieve File Operations.
   ''' </summary>
   ''' <param name="cOSBal">Value used for search.</param>
   Public Sub SearchByKey1(ByVal cOSBal As Decimal) Implements IMTASLTOP.SearchByKey1
      mTBModule.SetKey1(cOSBal)
   End Sub

   ''' <summary>
   ''' Alternative name for the function SearchByKey1(); found to be more meaningful for accounting developers.
   ''' </summary>
   ''' <param name="cOSBal">Value used for search.</param>
   Public Sub SearchByOSBal(ByVal cOSBal As Decimal) Implements IMTASLTOP.SearchByOSBal
      mTBModule.SetKey1(cOSBal)
   End Sub

   ''' <summary>
   ''' (Not Recommended for general use.)  This functionality is specifically used to "Populate the Key" with the contents of the record (standard Btrieve functionality).
   ''' </summary>
   Public Sub PopulateKey1() Implements IMTASLTOP.PopulateKey1
      mTBModule.SetKey1()
   End Sub

   ''' <summary>
   ''' Sets Key 2 for use with the Btrieve File Operations.
   ''' </summary>
   ''' <param name="cYTDSales">Value used for search.</param>
   Public Sub SearchByKey2(ByVal cYTDSales As Decimal) Implements IMTASLTOP.SearchByKey2
      mTBModule.SetKey2(cYTDSales)
   End Sub

   ''' <summary>
   ''' Alternative name for the function SearchByKey2(); found to be more meaningful for accounting developers.
   ''' </summary>
   ''' <param name="cYTDSales">Value used for search.</param>
   Public Sub SearchByYTDSales(ByVal cYTDSales As Decimal) Implements IMTASLTOP.SearchByYTDSales
      mTBModule.SetKey2(cYTDSales)
   End Sub

   ''' <summary>
   ''' (Not Recommended for general use.)  This functionality is specifically used to "Populate the Key" with the contents of the record (standard Btrieve functionality).
   ''' </summary>
   Public Sub PopulateKey2() Implements IMTASLTOP.PopulateKey2
      mTBModule.SetKey2()
   End Sub

   ''' <summary>
   ''' Sets Key 3 for use with the Btrieve File Operations.
   ''' </summary>
   ''' <param name="cLifetimeSales">Value used for search.</param>
   Public Sub SearchByKey3(ByVal cLifetimeSales As Decimal) Implements IMTASLTOP.SearchByKey3
      mTBModule.SetKey3(cLifetimeSales)
   End Sub

   ''' <summary>
   ''' Alternative name for the function SearchByKey3(); found to be more meaningful for accounting developers.
   ''' </summary>
   ''' <param name="cLifetimeSales">Value used for search.</param>
   Public Sub SearchByLifetimeSales(ByVal cLifetimeSales As Decimal) Implements IMTASLTOP.SearchByLifetimeSales
      mTBModule.SetKey3(cLifetimeSales)
   End Sub

   ''' <summary>
   ''' (Not Recommended for general use.)  This functionality is specifically used to "Populate the Key" with the contents of the record (standard Btrieve functionality).
   ''' </summary>
   Public Sub PopulateKey3() Implements IMTASLTOP.PopulateKey3
      mTBModule.SetKey3()
   End Sub

   Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLTOP.FindLessOrEqual
      ' The record is fetched again whether or not the find succeeded, so test the return value
      ' before reading any property. This holds for every Find method below.
      FindLessOrEqual = mTBModule.FindLessOrEqual(LockType)
      aEntityRecord = CType(mTBModule.GetEntityRecord, TASLTOP_EntityRecord)
   End Function

   Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLTOP.FindLessThan
      FindLessThan = mTBModule.FindLessThan(LockType)
      aEntityRecord = CType(mTBModule.GetEntityRecord, TASLTOP_EntityRecord)
   End Function

   Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLTOP.FindLast
      FindLast = mTBModule.FindLast(LockType)
      aEntityRecord = CType(mTBModule.GetEntityRecord, TASLTOP_EntityRecord)
   End Function

   Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLTOP.FindPrevious
      FindPrevious = mTBModule.FindPrevious(LockType)
      aEntityRecord = CType(mTBModule.GetEntityRecord, TASLTOP_EntityRecord)
   End Function

   Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLTOP.FindExact
      FindExact = mTBModule.FindExact(LockType)
      aEntityRecord = CType(mTBModule.GetEntityRecord, TASLTOP_EntityRecord)
   End Function

   Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLTOP.FindNext
      FindNext = mTBModule.FindNext(LockType)
      aEntityRecord = CType(mTBModule.GetEntityRecord, TASLTOP_EntityRecord)
   End Function

   Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLTOP.FindFirst
      FindFirst = mTBModule.FindFirst(LockType)
      aEntityRecord = CType(mTBModule.GetEntityRecord, TASLTOP_EntityRecord)
   End Function

   Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLTOP.FindNearest
      FindNearest = mTBModule.FindNearest(LockType)
      aEntityRecord = CType(mTBModule.GetEntityRecord, TASLTOP_EntityRecord)
   End Function

   Public Function Update() As Boolean Implements IMTASLTOP.Update
      ' Unlike Insert, this leaves aEntityRecord in place and writes whatever the module holds.
      Return mTBModule.Update
   End Function

   Public Function Insert() As Boolean Implements IMTASLTOP.Insert
      ' Insert goes through InsertFromSimilarTable, so a record entered on this wrapper and one
      ' copied from another wrapper take the same path.
      Return InsertFromSimilarTable(Me)
   End Function

   Public Function InsertFromSimilarTable(ByVal Table As MTASLTOP) As Boolean Implements IMTASLTOP.InsertFromSimilarTable
      ' A clone is handed over rather than Table's own record, so the source wrapper keeps its
      ' own aEntityRecord object even when Table is another instance.
      mTBModule.SetEntityRecord(Table.aEntityRecord.Clone)
      InsertFromSimilarTable = mTBModule.Insert
      ' This is replaced even when the insert fails, so an earlier reference to aEntityRecord
      ' may no longer be the record this wrapper uses.
      aEntityRecord = CType(mTBModule.GetEntityRecord, TASLTOP_EntityRecord)
   End Function

   ''' <summary>
   ''' Zap command can be used to delete all records of a database that is not empty
   ''' </summary>
   Public Function Zap() As Boolean Implements IMTASLTOP.Zap
      ' This removes every record in the table in one call. Nothing here asks for confirmation,
      ' so callers must guard it.
      Return mTBModule.Zap()
   End Function

End Class
