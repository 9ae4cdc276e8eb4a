' Wraps one record file behind the IMTDBLOG interface. A clsMTDBLOG object (BTI) performs the file
' operations, and an MTDBLOGData object (Btv) carries the current record for the typed properties.
' There are two search keys. Key 0 is built from table name, event time and the changed flag, and
' key 1 from event time alone. Each key is set through a numbered method or a named alias, and
' then a Find method positions BTI and reloads Btv from BTI.Record. Inserts send a clone of a
' record through BTI.Record, and most file results come back as Booleans converted from BTI's
' return values.
Option Strict On
Option Explicit On
Imports System
Imports System.Runtime.InteropServices

Public Class MTDBLOG
	Implements DalleNex.IMTDBLOG

	''' <summary>
	''' File access object. All file work here is delegated to it, and its Record supplies Btv.
	''' </summary>
	Private BTI As clsMTDBLOG
	''' <summary>
	''' Current record read and written by the properties. It is Friend so Clone and
	''' InsertFromSimilarTable can use it on another instance. It is reassigned after finds and
	''' inserts, so a held reference can fall out of step with this object.
	''' </summary>
	Friend Btv As MTDBLOGData
	''' <summary>
	''' Constructs the object and generates the ROWDATA record layout from the Btrieve file specification.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'Instantiate the BTI class
		Try
			' BTI must be created first, since Btv is cast from its Record. That cast throws
			' InvalidCastException under Option Strict if Record is not an MTDBLOGData.
			BTI = New clsMTDBLOG

			'Populate the Btrieve file record structure
			Btv = CType(BTI.Record, MTDBLOGData)
		Catch ex As Exception
			' Construction failures reach the caller, and no instance results.
			Throw ex
		End Try

	End Sub

	''' <summary>
	''' Properties touch Btv only; no file call happens until a find, insert or update.
	''' </summary>
	Public Property sTableName() As String Implements IMTDBLOG.sTableName
		Get
			Return Btv.sTableName
		End Get
		Set(ByVal Value As String)
			Btv.sTableName = Value
		End Set
	End Property
	''' <summary>
	''' A Double passed straight through to the record; no date conversion is done here.
	''' </summary>
	Public Property dtEventDateTime() As Double Implements IMTDBLOG.dtEventDateTime
		Get
			Return Btv.dtEventDateTime
		End Get
		Set(ByVal Value As Double)
			Btv.dtEventDateTime = Value
		End Set
	End Property
	Public Property sFieldName() As String Implements IMTDBLOG.sFieldName
		Get
			Return Btv.sFieldName
		End Get
		Set(ByVal Value As String)
			Btv.sFieldName = Value
		End Set
	End Property
	Public Property sOldValue() As String Implements IMTDBLOG.sOldValue
		Get
			Return Btv.sOldValue
		End Get
		Set(ByVal Value As String)
			Btv.sOldValue = Value
		End Set
	End Property
	Public Property sNewValue() As String Implements IMTDBLOG.sNewValue
		Get
			Return Btv.sNewValue
		End Get
		Set(ByVal Value As String)
			Btv.sNewValue = Value
		End Set
	End Property
	Public Property sValueChangedYN() As String Implements IMTDBLOG.sValueChangedYN
		Get
			Return Btv.sValueChangedYN
		End Get
		Set(ByVal Value As String)
			Btv.sValueChangedYN = Value
		End Set
	End Property
	Public Property sEventType() As String Implements IMTDBLOG.sEventType
		Get
			Return Btv.sEventType
		End Get
		Set(ByVal Value As String)
			Btv.sEventType = Value
		End Set
	End Property

	Public Function RecordLengthIsValid() As Boolean Implements IMTDBLOG.RecordLengthIsValid
		' True only when the two lengths match exactly. For example, BTI.Length 200 against a
		' BtrLen of 200 gives True.
		Return (BTI.Length = Btv.BtrLen)

	End Function

	Public Function GetLastError() As Integer Implements IMTDBLOG.GetLastError
		Dim intLastStatusCode As Integer
		'Return the last status code from the File I/O layer
		intLastStatusCode = BTI.GetLastError()
		Return intLastStatusCode

	End Function

	Public Function Clone() As IMTDBLOG Implements IMTDBLOG.Clone
		' The new object builds its own BTI and record through the constructor. Only the data
		' buffer bytes are copied, and the copy's BTI has not been opened by this code.
		Dim NewMe As New MTDBLOG

		NewMe.Btv._DataBuffer.CopyFrom(Btv._DataBuffer)
		Return NewMe

	End Function
	Public Function CRC() As Integer Implements IMTDBLOG.CRC
		' Taken from Btv, so the value follows whichever record Btv holds when called.
		Return CType(Btv.CRC(), Integer)

	End Function
	Public ReadOnly Property TableName() As String Implements IMTDBLOG.TableName
		Get
			Return CType(BTI.TableName, String)

		End Get
	End Property

	Public ReadOnly Property Count() As Integer Implements IMTDBLOG.Count
		Get
			Return CType(BTI.Count, Integer)

		End Get
	End Property
	Public ReadOnly Property Length() As Integer Implements IMTDBLOG.Length
		Get
			Return CType(BTI.Length, Integer)

		End Get
	End Property

	Public Function ReIndex() As Boolean Implements IMTDBLOG.ReIndex
		Return CBool((BTI.ReIndex()))

	End Function

	Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTDBLOG.Open
		' Arguments are forwarded unchanged, with defaults of an empty FileName, Normal mode and
		' eTrxNone. BTI's result is returned as is.
		Return BTI.Open(DataPath, FileName, OpenMode, TrxID)

	End Function

	Public Function Close() As Boolean Implements IMTDBLOG.Close
		Return CBool((BTI.Close()))

	End Function

	''' <summary>
	''' Key 0 parts are passed in this order: table name, event time, changed flag.
	''' </summary>
	Public Sub SearchByKey0(ByVal sTableName As String, ByVal dtEventDateTime As Double, ByVal sValueChangedYN As String) Implements IMTDBLOG.SearchByKey0
		BTI.SearchByKey0(sTableName, dtEventDateTime, sValueChangedYN)

	End Sub
	''' <summary>
	''' Alias of SearchByKey0 with the same three parts in the same order.
	''' </summary>
	Public Sub SearchByTableNametEventDateTimeValueChangedYN(ByVal sTableName As String, ByVal dtEventDateTime As Double, ByVal sValueChangedYN As String) Implements IMTDBLOG.SearchByTableNametEventDateTimeValueChangedYN
		BTI.SearchByKey0(sTableName, dtEventDateTime, sValueChangedYN)

	End Sub

	Public Sub PopulateKey0() Implements IMTDBLOG.PopulateKey0
		BTI.PopulateKey0()

	End Sub

	''' <summary>
	''' Key 1 needs only the event time.
	''' </summary>
	Public Sub SearchByKey1(ByVal dtEventDateTime As Double) Implements IMTDBLOG.SearchByKey1
		BTI.SearchByKey1(dtEventDateTime)

	End Sub
	''' <summary>
	''' Alias of SearchByKey1.
	''' </summary>
	Public Sub SearchBytEventDateTime(ByVal dtEventDateTime As Double) Implements IMTDBLOG.SearchBytEventDateTime
		BTI.SearchByKey1(dtEventDateTime)

	End Sub

	Public Sub PopulateKey1() Implements IMTDBLOG.PopulateKey1
		BTI.PopulateKey1()

	End Sub

	Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTDBLOG.FindLessOrEqual
		' The converted status is stored as the result before Btv is touched.
		FindLessOrEqual = CBool(BTI.FindLessOrEqual(LockType))
		' Btv is reassigned even when the find fails, so properties then show whatever BTI.Record
		' holds.
		Me.Btv = CType(BTI.Record, MTDBLOGData)

	End Function

	Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTDBLOG.FindLessThan
		FindLessThan = CBool(BTI.FindLessThan(LockType))
		Me.Btv = CType(BTI.Record, MTDBLOGData)

	End Function

	Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTDBLOG.FindLast
		FindLast = CBool(BTI.FindLast(LockType))
		Me.Btv = CType(BTI.Record, MTDBLOGData)

	End Function

	Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTDBLOG.FindPrevious
		FindPrevious = CBool(BTI.FindPrevious(LockType))
		Me.Btv = CType(BTI.Record, MTDBLOGData)

	End Function

	Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTDBLOG.FindExact
		FindExact = CBool(BTI.FindExact(LockType))
		Me.Btv = CType(BTI.Record, MTDBLOGData)

	End Function

	Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTDBLOG.FindNext
		FindNext = CBool(BTI.FindNext(LockType))
		Me.Btv = CType(BTI.Record, MTDBLOGData)

	End Function

	Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTDBLOG.FindFirst
		' Every find follows this shape, with LockType defaulting to btrLock.None.
		FindFirst = CBool(BTI.FindFirst(LockType))
		Me.Btv = CType(BTI.Record, MTDBLOGData)

	End Function

	Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTDBLOG.FindNearest
		FindNearest = CBool(BTI.FindNearest(LockType))
		Me.Btv = CType(BTI.Record, MTDBLOGData)

	End Function

	Public Function Update() As Boolean Implements IMTDBLOG.Update
		' This calls BTI.Update alone and does not hand Btv to BTI.
		Return CBool((BTI.Update()))

	End Function

	Public Function Insert() As Boolean Implements IMTDBLOG.Insert
		' Routes through InsertFromSimilarTable with this object as the source.
		Return InsertFromSimilarTable(Me)
	End Function
	Public Function InsertFromSimilarTable(Table As MTDBLOG) As Boolean Implements IMTDBLOG.InsertFromSimilarTable
		' A clone of the source's record is placed in BTI, so the source object itself is not
		' shared with BTI.
		BTI.Record = Table.Btv.Clone
		InsertFromSimilarTable = CBool(BTI.Insert())
		' Reloaded whatever the insert returned.
		Me.Btv = CType(BTI.Record, MTDBLOGData)

	End Function


	Public Function Zap() As Boolean Implements IMTDBLOG.Zap
		' BTI's result is converted to Boolean.
		Return CBool((BTI.Zap()))

	End Function

End Class
