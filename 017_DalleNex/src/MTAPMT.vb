' Wraps one table object and its current record behind the IMTAPMT interface. The constructor
' creates the table and keeps a reference to its Data record. Every field property reads or writes
' that record directly. After each Find call and after an insert, the record reference is taken
' again from the table, so the properties show the row the table now holds. The search, open,
' close, update, count and zap members only forward to the table and leave the reference as it
' was.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices

''' <summary>
'''  Table class object for MTAPMT
''' </summary>

Public Class MTAPMT
	Implements IMTAPMT

	''' <summary>
	''' Table object that every operation goes to; it is assigned only in the constructor and never
	''' replaced.
	''' </summary>
	Private _MTAPMT As MTAPMTTable
	''' <summary>
	''' Record behind the properties. It is Friend so that InsertFromSimilarTable can read another
	''' instance's record. It is reassigned from _MTAPMT.Data after each Find and after an insert.
	''' </summary>
	Friend _MTAPMTData As MTAPMTRecord
	
	Public Sub New()
		MyBase.New()
		
		' Any failure creating the table is rethrown to the caller, so no instance is returned
		' without a table.
		Try 
			
			_MTAPMT = New MTAPMTTable
			' Taking the record here lets callers set fields on a new object before its first
			' Insert.
			_MTAPMTData = _MTAPMT.Data
			
		Catch excpt As System.Exception
			
			Throw excpt
			
		End Try
		
	End Sub
	''' <summary>
	''' Each field property is a direct pass-through to the same-named field of _MTAPMTData. No
	''' validation or conversion happens at this level.
	''' </summary>
	Public Property sCode() As String Implements IMTAPMT.sCode
		Get
			
			Return _MTAPMTData.sCode
			
		End Get
		Set(ByVal Value As String)
			
			_MTAPMTData.sCode = Value
			
		End Set
	End Property
	
	Public Property sNLDept() As String Implements IMTAPMT.sNLDept
		Get
			
			Return _MTAPMTData.sNLDept
			
		End Get
		Set(ByVal Value As String)
			
			_MTAPMTData.sNLDept = Value
			
		End Set
	End Property
	
	Public Property dDate() As Integer Implements IMTAPMT.dDate
		Get
			
			Return _MTAPMTData.dDate
			
		End Get
		Set(ByVal Value As Integer)
			
			_MTAPMTData.dDate = Value
			
		End Set
	End Property
	
	Public Property lNLAcct() As Integer Implements IMTAPMT.lNLAcct
		Get
			
			Return _MTAPMTData.lNLAcct
			
		End Get
		Set(ByVal Value As Integer)
			
			_MTAPMTData.lNLAcct = Value
			
		End Set
	End Property
	
	Public Property lBatch() As Integer Implements IMTAPMT.lBatch
		Get
			
			Return _MTAPMTData.lBatch
			
		End Get
		Set(ByVal Value As Integer)
			
			_MTAPMTData.lBatch = Value
			
		End Set
	End Property
	
	''' <summary>
	''' iLine is a Short (-32768 to 32767). Under Option Strict Off an Integer assigned here is
	''' narrowed implicitly, and a value outside that range raises OverflowException.
	''' </summary>
	Public Property iLine() As Short Implements IMTAPMT.iLine
		Get
			
			Return _MTAPMTData.iLine
			
		End Get
		Set(ByVal Value As Short)
			
			_MTAPMTData.iLine = Value
			
		End Set
	End Property
	
	Public Property sType() As String Implements IMTAPMT.sType
		Get
			
			Return _MTAPMTData.sType
			
		End Get
		Set(ByVal Value As String)
			
			_MTAPMTData.sType = Value
			
		End Set
	End Property
	
	''' <summary>
	''' MarshalAs Currency makes this Decimal cross COM as the OLE Currency type, a 64-bit integer
	''' scaled by 10000. Four decimal places are kept, so 12.3456 travels as 123456.
	''' </summary>
	Public Property cPRBal() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPMT.cPRBal
		Get
			
			Return _MTAPMTData.cPRBal
			
		End Get
		Set(ByVal Value As Decimal)
			
			_MTAPMTData.cPRBal = Value
			
		End Set
	End Property
	
	Public Property lAllocto() As Integer Implements IMTAPMT.lAllocto
		Get
			
			Return _MTAPMTData.lAllocto
			
		End Get
		Set(ByVal Value As Integer)
			
			_MTAPMTData.lAllocto = Value
			
		End Set
	End Property
	
	Public Property sTrxRef() As String Implements IMTAPMT.sTrxRef
		Get
			
			Return _MTAPMTData.sTrxRef
			
		End Get
		Set(ByVal Value As String)
			
			_MTAPMTData.sTrxRef = Value
			
		End Set
	End Property
	
	Public Property cAllocAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPMT.cAllocAmt
		Get
			
			Return _MTAPMTData.cAllocAmt
			
		End Get
		Set(ByVal Value As Decimal)
			
			_MTAPMTData.cAllocAmt = Value
			
		End Set
	End Property
	
	Public Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPMT.cDiscAmt
		Get
			
			Return _MTAPMTData.cDiscAmt
			
		End Get
		Set(ByVal Value As Decimal)
			
			_MTAPMTData.cDiscAmt = Value
			
		End Set
	End Property
	
	Public Property cVATContent() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPMT.cVATContent
		Get
			
			Return _MTAPMTData.cVATContent
			
		End Get
		Set(ByVal Value As Decimal)
			
			_MTAPMTData.cVATContent = Value
			
		End Set
	End Property
	
	''' <summary>
	''' Single keeps about seven significant digits. 17.5 is exact, but 17.55 is held as the nearest
	''' binary value.
	''' </summary>
	Public Property sngVATAppPerc() As Single Implements IMTAPMT.sngVATAppPerc
		Get
			
			Return _MTAPMTData.sngVATAppPerc
			
		End Get
		Set(ByVal Value As Single)
			
			_MTAPMTData.sngVATAppPerc = Value
			
		End Set
	End Property
	
	Public Property cIRBal() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPMT.cIRBal
		Get
			
			Return _MTAPMTData.cIRBal
			
		End Get
		Set(ByVal Value As Decimal)
			
			_MTAPMTData.cIRBal = Value
			
		End Set
	End Property
	
	Public Property lDaysToPay() As Integer Implements IMTAPMT.lDaysToPay
		Get
			
			Return _MTAPMTData.lDaysToPay
			
		End Get
		Set(ByVal Value As Integer)
			
			_MTAPMTData.lDaysToPay = Value
			
		End Set
	End Property
	
	Public Property dInvDate() As Integer Implements IMTAPMT.dInvDate
		Get
			
			Return _MTAPMTData.dInvDate
			
		End Get
		Set(ByVal Value As Integer)
			
			_MTAPMTData.dInvDate = Value
			
		End Set
	End Property
	
	Public Property cCISDeduction() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPMT.cCISDeduction
		Get
			
			Return _MTAPMTData.cCISDeduction
			
		End Get
		Set(ByVal Value As Decimal)
			
			_MTAPMTData.cCISDeduction = Value
			
		End Set
	End Property
	
	Public Property cCISOtherTaxable() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPMT.cCISOtherTaxable
		Get
			
			Return _MTAPMTData.cCISOtherTaxable
			
		End Get
		Set(ByVal Value As Decimal)
			
			_MTAPMTData.cCISOtherTaxable = Value
			
		End Set
	End Property
	
	Public Property cCISOtherNonTaxable() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPMT.cCISOtherNonTaxable
		Get
			
			Return _MTAPMTData.cCISOtherNonTaxable
			
		End Get
		Set(ByVal Value As Decimal)
			
			_MTAPMTData.cCISOtherNonTaxable = Value
			
		End Set
	End Property
	
	Public Property cCISLabour() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPMT.cCISLabour
		Get
			
			Return _MTAPMTData.cCISLabour
			
		End Get
		Set(ByVal Value As Decimal)
			
			_MTAPMTData.cCISLabour = Value
			
		End Set
	End Property
	
	Public Property cCISMaterials() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPMT.cCISMaterials
		Get
			
			Return _MTAPMTData.cCISMaterials
			
		End Get
		Set(ByVal Value As Decimal)
			
			_MTAPMTData.cCISMaterials = Value
			
		End Set
	End Property
	
	Public Property cFCPmtRBal() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPMT.cFCPmtRBal
		Get
			
			Return _MTAPMTData.cFCPmtRBal
			
		End Get
		Set(ByVal Value As Decimal)
			
			_MTAPMTData.cFCPmtRBal = Value
			
		End Set
	End Property
	
	Public Property cFCAllocDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPMT.cFCAllocDiscAmt
		Get
			
			Return _MTAPMTData.cFCAllocDiscAmt
			
		End Get
		Set(ByVal Value As Decimal)
			
			_MTAPMTData.cFCAllocDiscAmt = Value
			
		End Set
	End Property
	
	Public Property cFCDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPMT.cFCDiscAmt
		Get
			
			Return _MTAPMTData.cFCDiscAmt
			
		End Get
		Set(ByVal Value As Decimal)
			
			_MTAPMTData.cFCDiscAmt = Value
			
		End Set
	End Property
	
	Public Property cFCInvRBal() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPMT.cFCInvRBal
		Get
			
			Return _MTAPMTData.cFCInvRBal
			
		End Get
		Set(ByVal Value As Decimal)
			
			_MTAPMTData.cFCInvRBal = Value
			
		End Set
	End Property
	
	''' <summary>
	''' True when the length the table reports equals the RecordLen the record type expects.
	''' </summary>
	Public Function RecordLengthIsValid() As Boolean Implements IMTAPMT.RecordLengthIsValid
		
		RecordLengthIsValid = (_MTAPMT.Length = _MTAPMTData.RecordLen)
		
	End Function
	
	Public Function GetLastError() As Integer Implements IMTAPMT.GetLastError
		
		GetLastError = _MTAPMT.GetLastError
		
	End Function
	
	''' <summary>
	''' The new wrapper's constructor gives it its own table object, and only the record buffer is
	''' copied across. Clone never calls Open on the copy.
	''' </summary>
	Public Function Clone() As IMTAPMT Implements IMTAPMT.Clone
		
		Dim _Clone As New MTAPMT
		
		' The copy goes into the clone's existing buffer instead of replacing its record
		' reference, so _Clone._MTAPMTData stays the record obtained from the clone's own table.
		_Clone._MTAPMTData.Buffer.CopyFrom(_MTAPMTData.Buffer)
		
		Return _Clone
		
	End Function
	
	Public Function CRC() As Integer Implements IMTAPMT.CRC
		
		CRC = _MTAPMTData.CRC()
		
	End Function
	
	Public ReadOnly Property TableName() As String Implements IMTAPMT.TableName
		Get
			
			TableName = _MTAPMT.TableName
			
		End Get
	End Property
	
	Public ReadOnly Property Count() As Integer Implements IMTAPMT.Count
		Get
			
			Count = _MTAPMT.Count
			
		End Get
	End Property
	
	Public ReadOnly Property Length() As Integer Implements IMTAPMT.Length
		Get
			
			Length = _MTAPMT.Length
			
		End Get
	End Property
	
	Public Function ReIndex() As Boolean Implements IMTAPMT.ReIndex
		
		ReIndex = _MTAPMT.ReIndex
		
	End Function
	
	''' <summary>
	''' All four arguments are passed on unchanged. Callers that omit the optional ones get
	''' btrOpen.Normal and eTrxIDs.eTrxNone.
	''' </summary>
	Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAPMT.Open
		
		Open = _MTAPMT.Open(DataPath, FileName, OpenMode, TrxID)
		
	End Function
	
	Public Function Close() As Boolean Implements IMTAPMT.Close
		
		Close = _MTAPMT.Close
		
	End Function
	
	''' <summary>
	''' This and SearchByNLAcctBatchLine make the identical three-argument call, so the two names
	''' are interchangeable. Neither refreshes this wrapper's record reference.
	''' </summary>
	Public Sub SearchByKey0(ByVal lNLAcct As Integer, ByVal lBatch As Integer, ByVal iLine As Short) Implements IMTAPMT.SearchByKey0
		
		_MTAPMT.Search(lNLAcct, lBatch, iLine)
		
	End Sub
	
	Public Sub SearchByNLAcctBatchLine(ByVal lNLAcct As Integer, ByVal lBatch As Integer, ByVal iLine As Short) Implements IMTAPMT.SearchByNLAcctBatchLine
		
		_MTAPMT.Search(lNLAcct, lBatch, iLine)
		
	End Sub
	
	''' <summary>
	''' PopulateKey0, 1 and 2 supply no key values. They call the parameterless Search, then
	''' Search2, then Search3.
	''' </summary>
	Public Sub PopulateKey0() Implements IMTAPMT.PopulateKey0
		
		_MTAPMT.Search()
		
	End Sub
	
	''' <summary>
	''' A single Integer binds to the one-argument Search overload, not the three-argument one used
	''' for key 0.
	''' </summary>
	Public Sub SearchByKey1(ByVal lBatch As Integer) Implements IMTAPMT.SearchByKey1
		
		_MTAPMT.Search(lBatch)
		
	End Sub
	
	Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTAPMT.SearchByBatch
		
		_MTAPMT.Search(lBatch)
		
	End Sub
	
	Public Sub PopulateKey1() Implements IMTAPMT.PopulateKey1
		
		_MTAPMT.Search2()
		
	End Sub
	
	''' <summary>
	''' Key 2 goes through Search3 with a value; PopulateKey2 calls the same member with no value.
	''' </summary>
	Public Sub SearchByKey2(ByVal lAllocto As Integer) Implements IMTAPMT.SearchByKey2
		
		_MTAPMT.Search3(lAllocto)
		
	End Sub
	
	Public Sub SearchByAllocto(ByVal lAllocto As Integer) Implements IMTAPMT.SearchByAllocto
		
		_MTAPMT.Search3(lAllocto)
		
	End Sub
	
	Public Sub PopulateKey2() Implements IMTAPMT.PopulateKey2
		
		_MTAPMT.Search3()
		
	End Sub
	
	''' <summary>
	''' Every Find method follows one pattern. The table moves with the requested lock, and then the
	''' record reference is re-read from _MTAPMT.Data so the properties show the row found. The
	''' re-read runs whether the returned Boolean is True or False.
	''' </summary>
	Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPMT.FindLessOrEqual
		
		FindLessOrEqual = _MTAPMT.FindLessOrEqual(LockType)
		_MTAPMTData = _MTAPMT.Data
		
	End Function
	
	Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPMT.FindLessThan
		
		FindLessThan = _MTAPMT.FindLessThan(LockType)
		_MTAPMTData = _MTAPMT.Data
		
	End Function
	
	Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPMT.FindLast
		
		FindLast = _MTAPMT.FindLast(LockType)
		_MTAPMTData = _MTAPMT.Data
		
	End Function
	
	Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPMT.FindPrevious
		
		FindPrevious = _MTAPMT.FindPrevious(LockType)
		_MTAPMTData = _MTAPMT.Data
		
	End Function
	
	Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPMT.FindExact
		
		FindExact = _MTAPMT.FindExact(LockType)
		_MTAPMTData = _MTAPMT.Data
		
	End Function
	
	Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPMT.FindNext
		
		FindNext = _MTAPMT.FindNext(LockType)
		_MTAPMTData = _MTAPMT.Data
		
	End Function
	
	Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPMT.FindFirst
		
		FindFirst = _MTAPMT.FindFirst(LockType)
		_MTAPMTData = _MTAPMT.Data
		
	End Function
	
	Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPMT.FindNearest
		
		FindNearest = _MTAPMT.FindNearest(LockType)
		_MTAPMTData = _MTAPMT.Data
		
	End Function
	
	''' <summary>
	''' Unlike Find and Insert, Update keeps the current record reference and does not re-read Data.
	''' </summary>
	Public Function Update() As Boolean Implements IMTAPMT.Update
		
		Update = _MTAPMT.Update
		
	End Function
	
	''' <summary>
	''' Insert is InsertFromSimilarTable applied to this instance, so both follow one path.
	''' </summary>
	Public Function Insert() As Boolean Implements IMTAPMT.Insert
		
		Return InsertFromSimilarTable(Me)
		
	End Function
	
	''' <summary>
	''' Hands the table the result of Cloning Table's record, inserts it, then re-reads Data.
	''' Afterwards this wrapper points at the table's record, not at Table's, even when Table is Me.
	''' </summary>
	Public Function InsertFromSimilarTable(ByVal Table As MTAPMT) As Boolean Implements IMTAPMT.InsertFromSimilarTable
		
		_MTAPMT.SetData(Table._MTAPMTData.Clone)
		InsertFromSimilarTable = _MTAPMT.Insert
		
		_MTAPMTData = _MTAPMT.Data
		
	End Function
	
	''' <summary>
	''' Returns the table's Zap result and leaves the record reference unchanged.
	''' </summary>
	Public Function Zap() As Boolean Implements IMTAPMT.Zap
		
		Zap = _MTAPMT.Zap
		
	End Function
End Class
