' Wraps one record file behind the IMTW441 interface. A clsMTW441 object (BTI) does the file I/O,
' and an MTW441Data object (Btv) holds the record behind the typed properties, including a
' Currency amount. The only key is the bank reference, set through SearchByKey0 or
' SearchByBankRef. A Find method then positions BTI and reloads Btv from BTI.Record. Inserts hand
' BTI a clone of a record, and most file results come back as Booleans converted from BTI's return
' values.
Option Strict On
Option Explicit On
Imports System
Imports System.Runtime.InteropServices

Public Class MTW441
	Implements DalleNex.IMTW441

	''' <summary>
	''' File access object that carries out every file operation for this class.
	''' </summary>
	Private BTI As clsMTW441
	''' <summary>
	''' Current record. It is Friend so Clone and InsertFromSimilarTable can reach another
	''' instance's record, and finds and inserts reassign it, so avoid keeping a reference to it.
	''' </summary>
	Friend Btv As MTW441Data
	''' <summary>
	''' Constructs the object and generates the ROWDATA record layout from the Btrieve file specification.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'Instantiate the BTI class
		Try
			' Created before Btv, because the record is cast from BTI.Record. That cast throws
			' InvalidCastException under Option Strict if the type differs.
			BTI = New clsMTW441

			'Populate the Btrieve file record structure
			Btv = CType(BTI.Record, MTW441Data)
		Catch ex As Exception
			' Failures go back to the caller, and no instance is returned.
			Throw ex
		End Try

	End Sub

	''' <summary>
	''' Properties act on Btv only and make no file call.
	''' </summary>
	Public Property lBatch() As Integer Implements IMTW441.lBatch
		Get
			Return Btv.lBatch
		End Get
		Set(ByVal Value As Integer)
			Btv.lBatch = Value
		End Set
	End Property
	Public Property dBatchDate() As Integer Implements IMTW441.dBatchDate
		Get
			Return Btv.dBatchDate
		End Get
		Set(ByVal Value As Integer)
			Btv.dBatchDate = Value
		End Set
	End Property
	Public Property sCode() As String Implements IMTW441.sCode
		Get
			Return Btv.sCode
		End Get
		Set(ByVal Value As String)
			Btv.sCode = Value
		End Set
	End Property
	Public Property sSource() As String Implements IMTW441.sSource
		Get
			Return Btv.sSource
		End Get
		Set(ByVal Value As String)
			Btv.sSource = Value
		End Set
	End Property
	Public Property sTrxRef() As String Implements IMTW441.sTrxRef
		Get
			Return Btv.sTrxRef
		End Get
		Set(ByVal Value As String)
			Btv.sTrxRef = Value
		End Set
	End Property
	Public Property sDesc() As String Implements IMTW441.sDesc
		Get
			Return Btv.sDesc
		End Get
		Set(ByVal Value As String)
			Btv.sDesc = Value
		End Set
	End Property
	''' <summary>
	''' Marshalled to COM as OLE Currency, a 64-bit integer scaled by 10,000. For example, 99.99 is
	''' carried as 999900, and values outside the Currency range cannot be converted.
	''' </summary>
	Public Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTW441.cAmt
		Get
			Return Btv.cAmt
		End Get
		Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
			Btv.cAmt = Value
		End Set
	End Property
	Public Property sBankRef() As String Implements IMTW441.sBankRef
		Get
			Return Btv.sBankRef
		End Get
		Set(ByVal Value As String)
			Btv.sBankRef = Value
		End Set
	End Property
	Public Property sReconciled() As String Implements IMTW441.sReconciled
		Get
			Return Btv.sReconciled
		End Get
		Set(ByVal Value As String)
			Btv.sReconciled = Value
		End Set
	End Property

	Public Function RecordLengthIsValid() As Boolean Implements IMTW441.RecordLengthIsValid
		' True only when BTI.Length and BtrLen are equal.
		Return (BTI.Length = Btv.BtrLen)

	End Function

	Public Function GetLastError() As Integer Implements IMTW441.GetLastError
		Dim intLastStatusCode As Integer
		'Return the last status code from the File I/O layer
		intLastStatusCode = BTI.GetLastError()
		Return intLastStatusCode

	End Function

	Public Function Clone() As IMTW441 Implements IMTW441.Clone
		' The constructor gives the copy its own BTI, not opened here, and only the data buffer
		' bytes are copied into it.
		Dim NewMe As New MTW441

		NewMe.Btv._DataBuffer.CopyFrom(Btv._DataBuffer)
		Return NewMe

	End Function
	Public Function CRC() As Integer Implements IMTW441.CRC
		' Taken from the record Btv holds at the call.
		Return CType(Btv.CRC(), Integer)

	End Function
	Public ReadOnly Property TableName() As String Implements IMTW441.TableName
		Get
			Return CType(BTI.TableName, String)

		End Get
	End Property

	Public ReadOnly Property Count() As Integer Implements IMTW441.Count
		Get
			Return CType(BTI.Count, Integer)

		End Get
	End Property
	Public ReadOnly Property Length() As Integer Implements IMTW441.Length
		Get
			Return CType(BTI.Length, Integer)

		End Get
	End Property

	Public Function ReIndex() As Boolean Implements IMTW441.ReIndex
		Return CBool((BTI.ReIndex()))

	End Function

	Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTW441.Open
		' Arguments reach BTI unchanged, with defaults of an empty FileName, Normal mode and
		' eTrxNone.
		Return BTI.Open(DataPath, FileName, OpenMode, TrxID)

	End Function

	Public Function Close() As Boolean Implements IMTW441.Close
		Return CBool((BTI.Close()))

	End Function

	''' <summary>
	''' The bank reference is the whole key 0.
	''' </summary>
	Public Sub SearchByKey0(ByVal sBankRef As String) Implements IMTW441.SearchByKey0
		BTI.SearchByKey0(sBankRef)

	End Sub
	''' <summary>
	''' Alias of SearchByKey0.
	''' </summary>
	Public Sub SearchByBankRef(ByVal sBankRef As String) Implements IMTW441.SearchByBankRef
		BTI.SearchByKey0(sBankRef)

	End Sub

	Public Sub PopulateKey0() Implements IMTW441.PopulateKey0
		BTI.PopulateKey0()

	End Sub

	Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW441.FindLessOrEqual
		' Status converted to Boolean before the reload.
		FindLessOrEqual = CBool(BTI.FindLessOrEqual(LockType))
		' Btv is reloaded even after a failed find, so properties then show whatever BTI.Record
		' holds.
		Me.Btv = CType(BTI.Record, MTW441Data)

	End Function

	Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW441.FindLessThan
		FindLessThan = CBool(BTI.FindLessThan(LockType))
		Me.Btv = CType(BTI.Record, MTW441Data)

	End Function

	Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW441.FindLast
		FindLast = CBool(BTI.FindLast(LockType))
		Me.Btv = CType(BTI.Record, MTW441Data)

	End Function

	Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW441.FindPrevious
		FindPrevious = CBool(BTI.FindPrevious(LockType))
		Me.Btv = CType(BTI.Record, MTW441Data)

	End Function

	Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW441.FindExact
		FindExact = CBool(BTI.FindExact(LockType))
		Me.Btv = CType(BTI.Record, MTW441Data)

	End Function

	Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW441.FindNext
		FindNext = CBool(BTI.FindNext(LockType))
		Me.Btv = CType(BTI.Record, MTW441Data)

	End Function

	Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW441.FindFirst
		' Same pattern as the other finds, with LockType defaulting to btrLock.None.
		FindFirst = CBool(BTI.FindFirst(LockType))
		Me.Btv = CType(BTI.Record, MTW441Data)

	End Function

	Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW441.FindNearest
		FindNearest = CBool(BTI.FindNearest(LockType))
		Me.Btv = CType(BTI.Record, MTW441Data)

	End Function

	Public Function Update() As Boolean Implements IMTW441.Update
		' Calls BTI.Update alone; this method does not pass Btv to BTI.
		Return CBool((BTI.Update()))

	End Function

	Public Function Insert() As Boolean Implements IMTW441.Insert
		' Uses this object as its own source record.
		Return InsertFromSimilarTable(Me)
	End Function
	Public Function InsertFromSimilarTable(Table As MTW441) As Boolean Implements IMTW441.InsertFromSimilarTable
		' A clone goes to BTI, so the source's Btv object is never shared with BTI.
		BTI.Record = Table.Btv.Clone
		InsertFromSimilarTable = CBool(BTI.Insert())
		' Reloaded whatever the insert returned.
		Me.Btv = CType(BTI.Record, MTW441Data)

	End Function


	Public Function Zap() As Boolean Implements IMTW441.Zap
		' BTI's result is converted to Boolean.
		Return CBool((BTI.Zap()))

	End Function

End Class
