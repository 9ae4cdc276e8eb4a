' Wraps one record file behind the IMTNETTST interface. A clsMTNETTST object (BTI) does the file
' I/O, and an MTNETTSTData object (Btv) holds the record behind the two properties. A single
' integer key is set through SearchByKey0 or SearchBySONum, and a Find method then positions BTI
' and copies its Record reference back into Btv. Inserts go through InsertFromSimilarTable, which
' hands BTI a clone of a record. Find, Insert, Update, Close, ReIndex and Zap turn BTI's result
' into a Boolean.
Option Strict On
Option Explicit On
Imports System
Imports System.Runtime.InteropServices

Public Class MTNETTST
	Implements DalleNex.IMTNETTST

	''' <summary>
	''' File access object; every operation is forwarded to it.
	''' </summary>
	Private BTI As clsMTNETTST
	''' <summary>
	''' Current record. It is Friend so Clone and InsertFromSimilarTable can reach another
	''' instance's record, and finds and inserts reassign it.
	''' </summary>
	Friend Btv As MTNETTSTData
	''' <summary>
	''' Constructs the object and generates the ROWDATA record layout from the Btrieve file specification.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'Instantiate the BTI class
		Try
			' BTI comes first because Btv is cast from BTI.Record. Under Option Strict, a Record
			' of another type throws InvalidCastException.
			BTI = New clsMTNETTST

			'Populate the Btrieve file record structure
			Btv = CType(BTI.Record, MTNETTSTData)
		Catch ex As Exception
			' Failures are passed to the caller, so no half-built instance is returned.
			Throw ex
		End Try

	End Sub

	''' <summary>
	''' Integer field, limited to -2,147,483,648 through 2,147,483,647, and read and written in Btv
	''' only.
	''' </summary>
	Public Property lSONum() As Integer Implements IMTNETTST.lSONum
		Get
			Return Btv.lSONum
		End Get
		Set(ByVal Value As Integer)
			Btv.lSONum = Value
		End Set
	End Property
	Public Property sDesc() As String Implements IMTNETTST.sDesc
		Get
			Return Btv.sDesc
		End Get
		Set(ByVal Value As String)
			Btv.sDesc = Value
		End Set
	End Property

	Public Function RecordLengthIsValid() As Boolean Implements IMTNETTST.RecordLengthIsValid
		' Equal lengths give True; any difference, even by one byte, gives False.
		Return (BTI.Length = Btv.BtrLen)

	End Function

	Public Function GetLastError() As Integer Implements IMTNETTST.GetLastError
		Dim intLastStatusCode As Integer
		'Return the last status code from the File I/O layer
		intLastStatusCode = BTI.GetLastError()
		Return intLastStatusCode

	End Function

	Public Function Clone() As IMTNETTST Implements IMTNETTST.Clone
		' The copy runs the constructor and so gets its own BTI, not yet opened. Only the data
		' buffer bytes are copied across.
		Dim NewMe As New MTNETTST

		NewMe.Btv._DataBuffer.CopyFrom(Btv._DataBuffer)
		Return NewMe

	End Function
	Public Function CRC() As Integer Implements IMTNETTST.CRC
		' Reflects the record Btv holds when called.
		Return CType(Btv.CRC(), Integer)

	End Function
	Public ReadOnly Property TableName() As String Implements IMTNETTST.TableName
		Get
			Return CType(BTI.TableName, String)

		End Get
	End Property

	Public ReadOnly Property Count() As Integer Implements IMTNETTST.Count
		Get
			Return CType(BTI.Count, Integer)

		End Get
	End Property
	Public ReadOnly Property Length() As Integer Implements IMTNETTST.Length
		Get
			Return CType(BTI.Length, Integer)

		End Get
	End Property

	Public Function ReIndex() As Boolean Implements IMTNETTST.ReIndex
		Return CBool((BTI.ReIndex()))

	End Function

	Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTNETTST.Open
		' Arguments pass through unchanged. FileName defaults to an empty string, OpenMode to
		' Normal and TrxID to eTrxNone.
		Return BTI.Open(DataPath, FileName, OpenMode, TrxID)

	End Function

	Public Function Close() As Boolean Implements IMTNETTST.Close
		Return CBool((BTI.Close()))

	End Function

	Public Sub SearchByKey0(ByVal lSONum As Integer) Implements IMTNETTST.SearchByKey0
		BTI.SearchByKey0(lSONum)

	End Sub
	''' <summary>
	''' Alias of SearchByKey0; both hand the number to BTI.SearchByKey0.
	''' </summary>
	Public Sub SearchBySONum(ByVal lSONum As Integer) Implements IMTNETTST.SearchBySONum
		BTI.SearchByKey0(lSONum)

	End Sub

	Public Sub PopulateKey0() Implements IMTNETTST.PopulateKey0
		BTI.PopulateKey0()

	End Sub

	Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTNETTST.FindLessOrEqual
		' Status converted to Boolean before Btv is reloaded.
		FindLessOrEqual = CBool(BTI.FindLessOrEqual(LockType))
		' The reload happens on failure too, so properties then show whatever BTI.Record holds.
		Me.Btv = CType(BTI.Record, MTNETTSTData)

	End Function

	Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTNETTST.FindLessThan
		FindLessThan = CBool(BTI.FindLessThan(LockType))
		Me.Btv = CType(BTI.Record, MTNETTSTData)

	End Function

	Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTNETTST.FindLast
		FindLast = CBool(BTI.FindLast(LockType))
		Me.Btv = CType(BTI.Record, MTNETTSTData)

	End Function

	Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTNETTST.FindPrevious
		FindPrevious = CBool(BTI.FindPrevious(LockType))
		Me.Btv = CType(BTI.Record, MTNETTSTData)

	End Function

	Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTNETTST.FindExact
		FindExact = CBool(BTI.FindExact(LockType))
		Me.Btv = CType(BTI.Record, MTNETTSTData)

	End Function

	Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTNETTST.FindNext
		FindNext = CBool(BTI.FindNext(LockType))
		Me.Btv = CType(BTI.Record, MTNETTSTData)

	End Function

	Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTNETTST.FindFirst
		' Same pattern as the other finds, with LockType defaulting to btrLock.None.
		FindFirst = CBool(BTI.FindFirst(LockType))
		Me.Btv = CType(BTI.Record, MTNETTSTData)

	End Function

	Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTNETTST.FindNearest
		FindNearest = CBool(BTI.FindNearest(LockType))
		Me.Btv = CType(BTI.Record, MTNETTSTData)

	End Function

	Public Function Update() As Boolean Implements IMTNETTST.Update
		' Only BTI.Update runs; Btv is not passed to BTI here.
		Return CBool((BTI.Update()))

	End Function

	Public Function Insert() As Boolean Implements IMTNETTST.Insert
		' Inserts this object's record by using itself as the source.
		Return InsertFromSimilarTable(Me)
	End Function
	Public Function InsertFromSimilarTable(Table As MTNETTST) As Boolean Implements IMTNETTST.InsertFromSimilarTable
		' BTI gets a clone, not the source's own Btv object.
		BTI.Record = Table.Btv.Clone
		InsertFromSimilarTable = CBool(BTI.Insert())
		' Btv is reloaded whether or not the insert succeeded.
		Me.Btv = CType(BTI.Record, MTNETTSTData)

	End Function


	Public Function Zap() As Boolean Implements IMTNETTST.Zap
		Return CBool((BTI.Zap()))

	End Function

End Class
