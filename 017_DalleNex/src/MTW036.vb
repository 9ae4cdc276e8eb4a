' Wraps one record file behind the IMTW036 interface. A clsMTW036 object (BTI) handles all file
' operations, and an MTW036Data object (Btv) holds the current record that the typed properties
' expose. Two keys exist. Key 0 is built from code, country, VAT number and indicator in that
' order, and key 1 from country and VAT number. After a key is set, a Find method positions BTI
' and reloads Btv from BTI.Record. Inserts send a clone of a record through BTI.Record, and BTI's
' results for finds, inserts and updates come back as Booleans.
Option Strict On
Option Explicit On
Imports System
Imports System.Runtime.InteropServices

Public Class MTW036
	Implements DalleNex.IMTW036

	''' <summary>
	''' File access object that every method here delegates to; its Record is the source for Btv.
	''' </summary>
	Private BTI As clsMTW036
	''' <summary>
	''' Current record. It is Friend so another instance's Clone or InsertFromSimilarTable can read
	''' it, and finds and inserts reassign it.
	''' </summary>
	Friend Btv As MTW036Data
	''' <summary>
	''' Constructs the object and generates the ROWDATA record layout from the Btrieve file specification.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'Instantiate the BTI class
		Try
			' Created before Btv, because the layout comes from BTI.Record. The CType throws
			' InvalidCastException under Option Strict if Record is not an MTW036Data.
			BTI = New clsMTW036

			'Populate the Btrieve file record structure
			Btv = CType(BTI.Record, MTW036Data)
		Catch ex As Exception
			' Failures reach the caller, and no instance is returned.
			Throw ex
		End Try

	End Sub

	''' <summary>
	''' Properties read and write Btv only; no file call is made.
	''' </summary>
	Public Property sCountry() As String Implements IMTW036.sCountry
		Get
			Return Btv.sCountry
		End Get
		Set(ByVal Value As String)
			Btv.sCountry = Value
		End Set
	End Property
	Public Property sVATNum() As String Implements IMTW036.sVATNum
		Get
			Return Btv.sVATNum
		End Get
		Set(ByVal Value As String)
			Btv.sVATNum = Value
		End Set
	End Property
	Public Property sIndicator() As String Implements IMTW036.sIndicator
		Get
			Return Btv.sIndicator
		End Get
		Set(ByVal Value As String)
			Btv.sIndicator = Value
		End Set
	End Property
	''' <summary>
	''' Marshalled to COM callers as OLE Currency, a 64-bit integer scaled by 10,000. For example,
	''' 12.50 is carried as 125000, and a Decimal outside the Currency range cannot be converted.
	''' </summary>
	Public Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTW036.cAmt
		Get
			Return Btv.cAmt
		End Get
		Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
			Btv.cAmt = Value
		End Set
	End Property
	Public Property sCode() As String Implements IMTW036.sCode
		Get
			Return Btv.sCode
		End Get
		Set(ByVal Value As String)
			Btv.sCode = Value
		End Set
	End Property
	Public Property sSource() As String Implements IMTW036.sSource
		Get
			Return Btv.sSource
		End Get
		Set(ByVal Value As String)
			Btv.sSource = Value
		End Set
	End Property
	Public Property sUnused() As String Implements IMTW036.sUnused
		Get
			Return Btv.sUnused
		End Get
		Set(ByVal Value As String)
			Btv.sUnused = Value
		End Set
	End Property

	Public Function RecordLengthIsValid() As Boolean Implements IMTW036.RecordLengthIsValid
		' True only when BTI.Length equals the layout's BtrLen exactly.
		Return (BTI.Length = Btv.BtrLen)

	End Function

	Public Function GetLastError() As Integer Implements IMTW036.GetLastError
		Dim intLastStatusCode As Integer
		'Return the last status code from the File I/O layer
		intLastStatusCode = BTI.GetLastError()
		Return intLastStatusCode

	End Function

	Public Function Clone() As IMTW036 Implements IMTW036.Clone
		' The copy runs its own constructor, giving it a separate BTI that has not been opened.
		' Only the data buffer bytes are copied into it.
		Dim NewMe As New MTW036

		NewMe.Btv._DataBuffer.CopyFrom(Btv._DataBuffer)
		Return NewMe

	End Function
	Public Function CRC() As Integer Implements IMTW036.CRC
		' Taken from the record Btv holds at the call.
		Return CType(Btv.CRC(), Integer)

	End Function
	Public ReadOnly Property TableName() As String Implements IMTW036.TableName
		Get
			Return CType(BTI.TableName, String)

		End Get
	End Property

	Public ReadOnly Property Count() As Integer Implements IMTW036.Count
		Get
			Return CType(BTI.Count, Integer)

		End Get
	End Property
	Public ReadOnly Property Length() As Integer Implements IMTW036.Length
		Get
			Return CType(BTI.Length, Integer)

		End Get
	End Property

	Public Function ReIndex() As Boolean Implements IMTW036.ReIndex
		Return CBool((BTI.ReIndex()))

	End Function

	Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTW036.Open
		' Arguments reach BTI unchanged, with defaults of an empty FileName, Normal mode and
		' eTrxNone. The result is returned without conversion.
		Return BTI.Open(DataPath, FileName, OpenMode, TrxID)

	End Function

	Public Function Close() As Boolean Implements IMTW036.Close
		Return CBool((BTI.Close()))

	End Function

	''' <summary>
	''' Key 0 puts sCode first, which is not the order the properties are declared in, so callers
	''' must pass the parts in this order.
	''' </summary>
	Public Sub SearchByKey0(ByVal sCode As String, ByVal sCountry As String, ByVal sVATNum As String, ByVal sIndicator As String) Implements IMTW036.SearchByKey0
		BTI.SearchByKey0(sCode, sCountry, sVATNum, sIndicator)

	End Sub
	''' <summary>
	''' Alias of SearchByKey0, with the same argument order.
	''' </summary>
	Public Sub SearchByCodeCountryVATNumIndicator(ByVal sCode As String, ByVal sCountry As String, ByVal sVATNum As String, ByVal sIndicator As String) Implements IMTW036.SearchByCodeCountryVATNumIndicator
		BTI.SearchByKey0(sCode, sCountry, sVATNum, sIndicator)

	End Sub

	Public Sub PopulateKey0() Implements IMTW036.PopulateKey0
		BTI.PopulateKey0()

	End Sub

	''' <summary>
	''' Key 1 uses only country and VAT number, so it can locate records without the code or
	''' indicator.
	''' </summary>
	Public Sub SearchByKey1(ByVal sCountry As String, ByVal sVATNum As String) Implements IMTW036.SearchByKey1
		BTI.SearchByKey1(sCountry, sVATNum)

	End Sub
	''' <summary>
	''' Alias of SearchByKey1.
	''' </summary>
	Public Sub SearchByCountryVATNum(ByVal sCountry As String, ByVal sVATNum As String) Implements IMTW036.SearchByCountryVATNum
		BTI.SearchByKey1(sCountry, sVATNum)

	End Sub

	Public Sub PopulateKey1() Implements IMTW036.PopulateKey1
		BTI.PopulateKey1()

	End Sub

	Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW036.FindLessOrEqual
		' Status converted before the reload.
		FindLessOrEqual = CBool(BTI.FindLessOrEqual(LockType))
		' Btv is reloaded even when the find fails, so properties then show whatever BTI.Record
		' holds.
		Me.Btv = CType(BTI.Record, MTW036Data)

	End Function

	Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW036.FindLessThan
		FindLessThan = CBool(BTI.FindLessThan(LockType))
		Me.Btv = CType(BTI.Record, MTW036Data)

	End Function

	Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW036.FindLast
		FindLast = CBool(BTI.FindLast(LockType))
		Me.Btv = CType(BTI.Record, MTW036Data)

	End Function

	Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW036.FindPrevious
		FindPrevious = CBool(BTI.FindPrevious(LockType))
		Me.Btv = CType(BTI.Record, MTW036Data)

	End Function

	Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW036.FindExact
		FindExact = CBool(BTI.FindExact(LockType))
		Me.Btv = CType(BTI.Record, MTW036Data)

	End Function

	Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW036.FindNext
		FindNext = CBool(BTI.FindNext(LockType))
		Me.Btv = CType(BTI.Record, MTW036Data)

	End Function

	Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW036.FindFirst
		' All finds share this pattern, with LockType defaulting to btrLock.None.
		FindFirst = CBool(BTI.FindFirst(LockType))
		Me.Btv = CType(BTI.Record, MTW036Data)

	End Function

	Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW036.FindNearest
		FindNearest = CBool(BTI.FindNearest(LockType))
		Me.Btv = CType(BTI.Record, MTW036Data)

	End Function

	Public Function Update() As Boolean Implements IMTW036.Update
		' Calls BTI.Update only; this method does not pass Btv to BTI.
		Return CBool((BTI.Update()))

	End Function

	Public Function Insert() As Boolean Implements IMTW036.Insert
		' Uses this object as its own source record.
		Return InsertFromSimilarTable(Me)
	End Function
	Public Function InsertFromSimilarTable(Table As MTW036) As Boolean Implements IMTW036.InsertFromSimilarTable
		' BTI receives a clone, so the source object's Btv is not shared with BTI.
		BTI.Record = Table.Btv.Clone
		InsertFromSimilarTable = CBool(BTI.Insert())
		' Reloaded whatever the insert returned.
		Me.Btv = CType(BTI.Record, MTW036Data)

	End Function


	Public Function Zap() As Boolean Implements IMTW036.Zap
		Return CBool((BTI.Zap()))

	End Function

End Class
