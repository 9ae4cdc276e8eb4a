' Wraps one record file behind the IMTW242 interface. A clsMTW242 object (BTI) carries out the
' file operations, and an MTW242Data object (Btv) holds the record behind the four properties. One
' key is built from salesperson code, customer code and batch date in that order. It is set
' through SearchByKey0 or its alias, and a Find method then positions BTI and reloads Btv from
' BTI.Record. Inserts pass a cloned record to BTI, and BTI's results come back as Booleans for
' finds, inserts, updates, Close, ReIndex and Zap.
Option Strict On
Option Explicit On
Imports System
Imports System.Runtime.InteropServices

Public Class MTW242
	Implements DalleNex.IMTW242

	''' <summary>
	''' File access object to which every operation is delegated.
	''' </summary>
	Private BTI As clsMTW242
	''' <summary>
	''' Current record. It is Friend so Clone and InsertFromSimilarTable can reach another
	''' instance's copy, and finds and inserts reassign it.
	''' </summary>
	Friend Btv As MTW242Data
	''' <summary>
	''' Constructs the object and generates the ROWDATA record layout from the Btrieve file specification.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'Instantiate the BTI class
		Try
			' Must exist before Btv is cast from its Record. Under Option Strict, a mismatched
			' type throws InvalidCastException.
			BTI = New clsMTW242

			'Populate the Btrieve file record structure
			Btv = CType(BTI.Record, MTW242Data)
		Catch ex As Exception
			' Construction errors go to the caller, so no instance is produced.
			Throw ex
		End Try

	End Sub

	Public Property lBatch() As Integer Implements IMTW242.lBatch
		Get
			Return Btv.lBatch
		End Get
		Set(ByVal Value As Integer)
			Btv.lBatch = Value
		End Set
	End Property
	''' <summary>
	''' A plain Integer; no date conversion is done here.
	''' </summary>
	Public Property dBatchDate() As Integer Implements IMTW242.dBatchDate
		Get
			Return Btv.dBatchDate
		End Get
		Set(ByVal Value As Integer)
			Btv.dBatchDate = Value
		End Set
	End Property
	Public Property sSlsp() As String Implements IMTW242.sSlsp
		Get
			Return Btv.sSlsp
		End Get
		Set(ByVal Value As String)
			Btv.sSlsp = Value
		End Set
	End Property
	Public Property sCustCode() As String Implements IMTW242.sCustCode
		Get
			Return Btv.sCustCode
		End Get
		Set(ByVal Value As String)
			Btv.sCustCode = Value
		End Set
	End Property

	Public Function RecordLengthIsValid() As Boolean Implements IMTW242.RecordLengthIsValid
		' True only when both lengths match. For example, 64 against 64 gives True, and 64 against
		' 60 gives False.
		Return (BTI.Length = Btv.BtrLen)

	End Function

	Public Function GetLastError() As Integer Implements IMTW242.GetLastError
		Dim intLastStatusCode As Integer
		'Return the last status code from the File I/O layer
		intLastStatusCode = BTI.GetLastError()
		Return intLastStatusCode

	End Function

	Public Function Clone() As IMTW242 Implements IMTW242.Clone
		' The new object builds its own BTI, not yet opened, and only the data buffer bytes are
		' copied into it.
		Dim NewMe As New MTW242

		NewMe.Btv._DataBuffer.CopyFrom(Btv._DataBuffer)
		Return NewMe

	End Function
	Public Function CRC() As Integer Implements IMTW242.CRC
		' Reflects the record Btv holds when called.
		Return CType(Btv.CRC(), Integer)

	End Function
	Public ReadOnly Property TableName() As String Implements IMTW242.TableName
		Get
			Return CType(BTI.TableName, String)

		End Get
	End Property

	Public ReadOnly Property Count() As Integer Implements IMTW242.Count
		Get
			Return CType(BTI.Count, Integer)

		End Get
	End Property
	Public ReadOnly Property Length() As Integer Implements IMTW242.Length
		Get
			Return CType(BTI.Length, Integer)

		End Get
	End Property

	Public Function ReIndex() As Boolean Implements IMTW242.ReIndex
		Return CBool((BTI.ReIndex()))

	End Function

	Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTW242.Open
		' Arguments pass through unchanged. FileName defaults to an empty string, OpenMode to
		' Normal and TrxID to eTrxNone.
		Return BTI.Open(DataPath, FileName, OpenMode, TrxID)

	End Function

	Public Function Close() As Boolean Implements IMTW242.Close
		Return CBool((BTI.Close()))

	End Function

	''' <summary>
	''' Parts go in key order: salesperson, customer, then batch date.
	''' </summary>
	Public Sub SearchByKey0(ByVal sSlsp As String, ByVal sCustCode As String, ByVal dBatchDate As Integer) Implements IMTW242.SearchByKey0
		BTI.SearchByKey0(sSlsp, sCustCode, dBatchDate)

	End Sub
	''' <summary>
	''' Alias of SearchByKey0, with the same argument order.
	''' </summary>
	Public Sub SearchBySlspCustCodeBatchDate(ByVal sSlsp As String, ByVal sCustCode As String, ByVal dBatchDate As Integer) Implements IMTW242.SearchBySlspCustCodeBatchDate
		BTI.SearchByKey0(sSlsp, sCustCode, dBatchDate)

	End Sub

	Public Sub PopulateKey0() Implements IMTW242.PopulateKey0
		BTI.PopulateKey0()

	End Sub

	Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW242.FindLessOrEqual
		' The converted status is the return value.
		FindLessOrEqual = CBool(BTI.FindLessOrEqual(LockType))
		' The reload runs on failure as well, so properties then show whatever BTI.Record holds.
		Me.Btv = CType(BTI.Record, MTW242Data)

	End Function

	Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW242.FindLessThan
		FindLessThan = CBool(BTI.FindLessThan(LockType))
		Me.Btv = CType(BTI.Record, MTW242Data)

	End Function

	Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW242.FindLast
		FindLast = CBool(BTI.FindLast(LockType))
		Me.Btv = CType(BTI.Record, MTW242Data)

	End Function

	Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW242.FindPrevious
		FindPrevious = CBool(BTI.FindPrevious(LockType))
		Me.Btv = CType(BTI.Record, MTW242Data)

	End Function

	Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW242.FindExact
		FindExact = CBool(BTI.FindExact(LockType))
		Me.Btv = CType(BTI.Record, MTW242Data)

	End Function

	Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW242.FindNext
		FindNext = CBool(BTI.FindNext(LockType))
		Me.Btv = CType(BTI.Record, MTW242Data)

	End Function

	Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW242.FindFirst
		' Every find follows this shape, with LockType defaulting to btrLock.None.
		FindFirst = CBool(BTI.FindFirst(LockType))
		Me.Btv = CType(BTI.Record, MTW242Data)

	End Function

	Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW242.FindNearest
		FindNearest = CBool(BTI.FindNearest(LockType))
		Me.Btv = CType(BTI.Record, MTW242Data)

	End Function

	Public Function Update() As Boolean Implements IMTW242.Update
		' Only BTI.Update is called; Btv is not passed to BTI here.
		Return CBool((BTI.Update()))

	End Function

	Public Function Insert() As Boolean Implements IMTW242.Insert
		' Inserts this object's own record through InsertFromSimilarTable.
		Return InsertFromSimilarTable(Me)
	End Function
	Public Function InsertFromSimilarTable(Table As MTW242) As Boolean Implements IMTW242.InsertFromSimilarTable
		' BTI gets a clone of the source's record rather than the source object itself.
		BTI.Record = Table.Btv.Clone
		InsertFromSimilarTable = CBool(BTI.Insert())
		' Reloaded whatever the insert returned.
		Me.Btv = CType(BTI.Record, MTW242Data)

	End Function


	Public Function Zap() As Boolean Implements IMTW242.Zap
		' BTI's result is converted to Boolean.
		Return CBool((BTI.Zap()))

	End Function

End Class
