' Gives typed access to one record file through the IMTCVER interface. A clsMTCVER object (BTI)
' does all the file work, and an MTCVERData object (Btv) holds the current record that the
' properties read and write. To look up a record, set a key with SearchByKey0 or its alias, then
' call a Find method; each find takes the record left in BTI.Record back into Btv. Insert sends a
' clone of a record through BTI.Record. Find, Insert, Update, Close, ReIndex and Zap report their
' result by converting BTI's return value to Boolean.
Option Strict On
Option Explicit On
Imports System
Imports System.Runtime.InteropServices

Public Class MTCVER
	Implements DalleNex.IMTCVER

	''' <summary>
	''' File access object. Every file operation on this class is forwarded to it, and its Record is
	''' where Btv is loaded from.
	''' </summary>
	Private BTI As clsMTCVER
	''' <summary>
	''' Current record behind the properties. It is Friend, so Clone and InsertFromSimilarTable can
	''' reach it on another instance. Finds and inserts reassign it, so read it through this object
	''' rather than keeping a reference.
	''' </summary>
	Friend Btv As MTCVERData
	''' <summary>
	''' Constructs the object and generates the ROWDATA record layout from the Btrieve file specification.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'Instantiate the BTI class
		Try
			' BTI has to exist before Btv, because the record layout comes from BTI.Record. Under
			' Option Strict, the CType throws InvalidCastException if Record is not an MTCVERData.
			BTI = New clsMTCVER

			'Populate the Btrieve file record structure
			Btv = CType(BTI.Record, MTCVERData)
		Catch ex As Exception
			' A failure while creating BTI or casting its record goes back to the caller, so no
			' instance is returned.
			Throw ex
		End Try

	End Sub

	''' <summary>
	''' Like the other properties, this reads and writes the field in Btv only and makes no file
	''' call.
	''' </summary>
	Public Property sKey() As String Implements IMTCVER.sKey
		Get
			Return Btv.sKey
		End Get
		Set(ByVal Value As String)
			Btv.sKey = Value
		End Set
	End Property
	Public Property sVer() As String Implements IMTCVER.sVer
		Get
			Return Btv.sVer
		End Get
		Set(ByVal Value As String)
			Btv.sVer = Value
		End Set
	End Property
	''' <summary>
	''' Short field, so values must lie between -32,768 and 32,767.
	''' </summary>
	Public Property iMajorVer() As Short Implements IMTCVER.iMajorVer
		Get
			Return Btv.iMajorVer
		End Get
		Set(ByVal Value As Short)
			Btv.iMajorVer = Value
		End Set
	End Property
	Public Property iMinorVer() As Short Implements IMTCVER.iMinorVer
		Get
			Return Btv.iMinorVer
		End Get
		Set(ByVal Value As Short)
			Btv.iMinorVer = Value
		End Set
	End Property
	Public Property sProd() As String Implements IMTCVER.sProd
		Get
			Return Btv.sProd
		End Get
		Set(ByVal Value As String)
			Btv.sProd = Value
		End Set
	End Property
	Public Property sUnused() As String Implements IMTCVER.sUnused
		Get
			Return Btv.sUnused
		End Get
		Set(ByVal Value As String)
			Btv.sUnused = Value
		End Set
	End Property

	Public Function RecordLengthIsValid() As Boolean Implements IMTCVER.RecordLengthIsValid
		' True only when BTI's length equals the layout's BtrLen. For example, 120 and 120 give
		' True, while 120 and 118 give False.
		Return (BTI.Length = Btv.BtrLen)

	End Function

	Public Function GetLastError() As Integer Implements IMTCVER.GetLastError
		Dim intLastStatusCode As Integer
		'Return the last status code from the File I/O layer
		intLastStatusCode = BTI.GetLastError()
		Return intLastStatusCode

	End Function

	Public Function Clone() As IMTCVER Implements IMTCVER.Clone
		' The copy runs its own constructor, so it gets its own BTI and record object. Only the
		' data buffer bytes are copied into it, and Open has not been called on the copy's BTI.
		Dim NewMe As New MTCVER

		NewMe.Btv._DataBuffer.CopyFrom(Btv._DataBuffer)
		Return NewMe

	End Function
	Public Function CRC() As Integer Implements IMTCVER.CRC
		' Computed by Btv, so it reflects whichever record Btv holds at the moment of the call.
		Return CType(Btv.CRC(), Integer)

	End Function
	Public ReadOnly Property TableName() As String Implements IMTCVER.TableName
		Get
			Return CType(BTI.TableName, String)

		End Get
	End Property

	Public ReadOnly Property Count() As Integer Implements IMTCVER.Count
		Get
			Return CType(BTI.Count, Integer)

		End Get
	End Property
	Public ReadOnly Property Length() As Integer Implements IMTCVER.Length
		Get
			Return CType(BTI.Length, Integer)

		End Get
	End Property

	Public Function ReIndex() As Boolean Implements IMTCVER.ReIndex
		Return CBool((BTI.ReIndex()))

	End Function

	Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTCVER.Open
		' All arguments reach BTI unchanged. FileName defaults to an empty string, OpenMode to
		' Normal and TrxID to eTrxNone, and BTI's result is returned without conversion.
		Return BTI.Open(DataPath, FileName, OpenMode, TrxID)

	End Function

	Public Function Close() As Boolean Implements IMTCVER.Close
		Return CBool((BTI.Close()))

	End Function

	Public Sub SearchByKey0(ByVal sKey As String) Implements IMTCVER.SearchByKey0
		BTI.SearchByKey0(sKey)

	End Sub
	''' <summary>
	''' Alias of SearchByKey0. Both pass the key to BTI.SearchByKey0.
	''' </summary>
	Public Sub SearchByKey(ByVal sKey As String) Implements IMTCVER.SearchByKey
		BTI.SearchByKey0(sKey)

	End Sub

	Public Sub PopulateKey0() Implements IMTCVER.PopulateKey0
		BTI.PopulateKey0()

	End Sub

	Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTCVER.FindLessOrEqual
		' BTI's status becomes the return value first.
		FindLessOrEqual = CBool(BTI.FindLessOrEqual(LockType))
		' Btv is reloaded even when the find fails, so properties read after a failure show
		' whatever BTI.Record then holds.
		Me.Btv = CType(BTI.Record, MTCVERData)

	End Function

	Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTCVER.FindLessThan
		FindLessThan = CBool(BTI.FindLessThan(LockType))
		Me.Btv = CType(BTI.Record, MTCVERData)

	End Function

	Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTCVER.FindLast
		FindLast = CBool(BTI.FindLast(LockType))
		Me.Btv = CType(BTI.Record, MTCVERData)

	End Function

	Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTCVER.FindPrevious
		FindPrevious = CBool(BTI.FindPrevious(LockType))
		Me.Btv = CType(BTI.Record, MTCVERData)

	End Function

	Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTCVER.FindExact
		FindExact = CBool(BTI.FindExact(LockType))
		Me.Btv = CType(BTI.Record, MTCVERData)

	End Function

	Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTCVER.FindNext
		FindNext = CBool(BTI.FindNext(LockType))
		Me.Btv = CType(BTI.Record, MTCVERData)

	End Function

	Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTCVER.FindFirst
		' Same pattern as every other find: LockType defaults to btrLock.None, and Btv is
		' refreshed afterwards.
		FindFirst = CBool(BTI.FindFirst(LockType))
		Me.Btv = CType(BTI.Record, MTCVERData)

	End Function

	Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTCVER.FindNearest
		FindNearest = CBool(BTI.FindNearest(LockType))
		Me.Btv = CType(BTI.Record, MTCVERData)

	End Function

	Public Function Update() As Boolean Implements IMTCVER.Update
		' Only BTI.Update is called here; Btv is not passed to BTI by this method.
		Return CBool((BTI.Update()))

	End Function

	Public Function Insert() As Boolean Implements IMTCVER.Insert
		' Inserting this object's own record reuses InsertFromSimilarTable, with Me as the source.
		Return InsertFromSimilarTable(Me)
	End Function
	Public Function InsertFromSimilarTable(Table As MTCVER) As Boolean Implements IMTCVER.InsertFromSimilarTable
		' BTI receives a clone of the source record, so the source's Btv object itself is never
		' placed in BTI.
		BTI.Record = Table.Btv.Clone
		InsertFromSimilarTable = CBool(BTI.Insert())
		' Btv is reloaded from BTI.Record whatever the insert returned.
		Me.Btv = CType(BTI.Record, MTCVERData)

	End Function


	Public Function Zap() As Boolean Implements IMTCVER.Zap
		Return CBool((BTI.Zap()))

	End Function

End Class
