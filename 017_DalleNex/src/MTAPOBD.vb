' Puts the IMTAPOBD interface over a single table object and the record it currently holds. The
' constructor builds the table and keeps a reference to its Data record, and the field properties
' read and write that record in place. Five keys can be searched. Each keyed search forwards the
' values to an overload of the table's Search, chosen by the count and types of the arguments. The
' PopulateKey methods call Search through Search5 without values. The Find methods and the insert
' path take the record reference from the table again after the call, so the properties reflect
' the row reached. The other members forward to the table and keep the reference.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices

''' <summary>
'''  Table class object for MTAPOBD
''' </summary>

Public Class MTAPOBD
	Implements IMTAPOBD

	''' <summary>
	''' The only table object for this wrapper; it is set in the constructor and never reassigned.
	''' </summary>
	Private _MTAPOBD As MTAPOBDTable
	''' <summary>
	''' Friend access lets InsertFromSimilarTable read another instance's record. The reference is
	''' replaced from _MTAPOBD.Data after each Find and each insert, and at no other point.
	''' </summary>
	Friend _MTAPOBDData As MTAPOBDRecord
	
	Public Sub New()
		MyBase.New()
		
		' If building the table fails, the same exception object is thrown on, and the caller gets
		' no instance.
		Try 
			
			_MTAPOBD = New MTAPOBDTable
			' Holding the record from the start means properties can be filled in before anything
			' is found or inserted.
			_MTAPOBDData = _MTAPOBD.Data
			
		Catch excpt As System.Exception
			
			Throw excpt
			
		End Try
		
	End Sub
	''' <summary>
	''' Every field property reads or writes the same-named field of _MTAPOBDData directly, with no
	''' checking added here.
	''' </summary>
	Public Property lPONum() As Integer Implements IMTAPOBD.lPONum
		Get
			
			Return _MTAPOBDData.lPONum
			
		End Get
		Set(ByVal Value As Integer)
			
			_MTAPOBDData.lPONum = Value
			
		End Set
	End Property
	
	''' <summary>
	''' As a Short, iLine holds -32768 to 32767. With Option Strict Off, assigning a larger Integer
	''' compiles but throws OverflowException when it runs.
	''' </summary>
	Public Property iLine() As Short Implements IMTAPOBD.iLine
		Get
			
			Return _MTAPOBDData.iLine
			
		End Get
		Set(ByVal Value As Short)
			
			_MTAPOBDData.iLine = Value
			
		End Set
	End Property
	
	Public Property sPCode() As String Implements IMTAPOBD.sPCode
		Get
			
			Return _MTAPOBDData.sPCode
			
		End Get
		Set(ByVal Value As String)
			
			_MTAPOBDData.sPCode = Value
			
		End Set
	End Property
	
	Public Property sANACode() As String Implements IMTAPOBD.sANACode
		Get
			
			Return _MTAPOBDData.sANACode
			
		End Get
		Set(ByVal Value As String)
			
			_MTAPOBDData.sANACode = Value
			
		End Set
	End Property
	
	Public Property sSuppPCode() As String Implements IMTAPOBD.sSuppPCode
		Get
			
			Return _MTAPOBDData.sSuppPCode
			
		End Get
		Set(ByVal Value As String)
			
			_MTAPOBDData.sSuppPCode = Value
			
		End Set
	End Property
	
	Public Property dPODate() As Integer Implements IMTAPOBD.dPODate
		Get
			
			Return _MTAPOBDData.dPODate
			
		End Get
		Set(ByVal Value As Integer)
			
			_MTAPOBDData.dPODate = Value
			
		End Set
	End Property
	
	''' <summary>
	''' The quantity fields (sngOrdQty through sngUnitsClear) are Single, so about seven significant
	''' digits are kept. 0.1 is not exact, and summing many such quantities can drift slightly from
	''' the decimal total.
	''' </summary>
	Public Property sngOrdQty() As Single Implements IMTAPOBD.sngOrdQty
		Get
			
			Return _MTAPOBDData.sngOrdQty
			
		End Get
		Set(ByVal Value As Single)
			
			_MTAPOBDData.sngOrdQty = Value
			
		End Set
	End Property
	
	''' <summary>
	''' The Currency marshalling makes COM see a 64-bit integer scaled by 10000, so four decimal
	''' places are kept. A price of 3.25 crosses as 32500.
	''' </summary>
	Public Property cUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPOBD.cUnitPrice
		Get
			
			Return _MTAPOBDData.cUnitPrice
			
		End Get
		Set(ByVal Value As Decimal)
			
			_MTAPOBDData.cUnitPrice = Value
			
		End Set
	End Property
	
	Public Property sngGrWeight() As Single Implements IMTAPOBD.sngGrWeight
		Get
			
			Return _MTAPOBDData.sngGrWeight
			
		End Get
		Set(ByVal Value As Single)
			
			_MTAPOBDData.sngGrWeight = Value
			
		End Set
	End Property
	
	Public Property sngDiscPerc() As Single Implements IMTAPOBD.sngDiscPerc
		Get
			
			Return _MTAPOBDData.sngDiscPerc
			
		End Get
		Set(ByVal Value As Single)
			
			_MTAPOBDData.sngDiscPerc = Value
			
		End Set
	End Property
	
	Public Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPOBD.cDiscAmt
		Get
			
			Return _MTAPOBDData.cDiscAmt
			
		End Get
		Set(ByVal Value As Decimal)
			
			_MTAPOBDData.cDiscAmt = Value
			
		End Set
	End Property
	
	''' <summary>
	''' Both VAT rate fields are Short values held as given.
	''' </summary>
	Public Property iDefVATRate() As Short Implements IMTAPOBD.iDefVATRate
		Get
			
			Return _MTAPOBDData.iDefVATRate
			
		End Get
		Set(ByVal Value As Short)
			
			_MTAPOBDData.iDefVATRate = Value
			
		End Set
	End Property
	
	Public Property iVATRate() As Short Implements IMTAPOBD.iVATRate
		Get
			
			Return _MTAPOBDData.iVATRate
			
		End Get
		Set(ByVal Value As Short)
			
			_MTAPOBDData.iVATRate = Value
			
		End Set
	End Property
	
	Public Property cNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPOBD.cNetAmt
		Get
			
			Return _MTAPOBDData.cNetAmt
			
		End Get
		Set(ByVal Value As Decimal)
			
			_MTAPOBDData.cNetAmt = Value
			
		End Set
	End Property
	
	Public Property cVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPOBD.cVATAmt
		Get
			
			Return _MTAPOBDData.cVATAmt
			
		End Get
		Set(ByVal Value As Decimal)
			
			_MTAPOBDData.cVATAmt = Value
			
		End Set
	End Property
	
	Public Property sDesc() As String Implements IMTAPOBD.sDesc
		Get
			
			Return _MTAPOBDData.sDesc
			
		End Get
		Set(ByVal Value As String)
			
			_MTAPOBDData.sDesc = Value
			
		End Set
	End Property
	
	Public Property sngBOQty() As Single Implements IMTAPOBD.sngBOQty
		Get
			
			Return _MTAPOBDData.sngBOQty
			
		End Get
		Set(ByVal Value As Single)
			
			_MTAPOBDData.sngBOQty = Value
			
		End Set
	End Property
	
	Public Property sngRecQty() As Single Implements IMTAPOBD.sngRecQty
		Get
			
			Return _MTAPOBDData.sngRecQty
			
		End Get
		Set(ByVal Value As Single)
			
			_MTAPOBDData.sngRecQty = Value
			
		End Set
	End Property
	
	Public Property sngInvQty() As Single Implements IMTAPOBD.sngInvQty
		Get
			
			Return _MTAPOBDData.sngInvQty
			
		End Get
		Set(ByVal Value As Single)
			
			_MTAPOBDData.sngInvQty = Value
			
		End Set
	End Property
	
	Public Property sngRecdTDQty() As Single Implements IMTAPOBD.sngRecdTDQty
		Get
			
			Return _MTAPOBDData.sngRecdTDQty
			
		End Get
		Set(ByVal Value As Single)
			
			_MTAPOBDData.sngRecdTDQty = Value
			
		End Set
	End Property
	
	Public Property sngInvdTDQty() As Single Implements IMTAPOBD.sngInvdTDQty
		Get
			
			Return _MTAPOBDData.sngInvdTDQty
			
		End Get
		Set(ByVal Value As Single)
			
			_MTAPOBDData.sngInvdTDQty = Value
			
		End Set
	End Property
	
	Public Property cInvPPU() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPOBD.cInvPPU
		Get
			
			Return _MTAPOBDData.cInvPPU
			
		End Get
		Set(ByVal Value As Decimal)
			
			_MTAPOBDData.cInvPPU = Value
			
		End Set
	End Property
	
	Public Property sStatus() As String Implements IMTAPOBD.sStatus
		Get
			
			Return _MTAPOBDData.sStatus
			
		End Get
		Set(ByVal Value As String)
			
			_MTAPOBDData.sStatus = Value
			
		End Set
	End Property
	
	Public Property sComplete() As String Implements IMTAPOBD.sComplete
		Get
			
			Return _MTAPOBDData.sComplete
			
		End Get
		Set(ByVal Value As String)
			
			_MTAPOBDData.sComplete = Value
			
		End Set
	End Property
	
	Public Property sCostCentre() As String Implements IMTAPOBD.sCostCentre
		Get
			
			Return _MTAPOBDData.sCostCentre
			
		End Get
		Set(ByVal Value As String)
			
			_MTAPOBDData.sCostCentre = Value
			
		End Set
	End Property
	
	Public Property sISCommCode() As String Implements IMTAPOBD.sISCommCode
		Get
			
			Return _MTAPOBDData.sISCommCode
			
		End Get
		Set(ByVal Value As String)
			
			_MTAPOBDData.sISCommCode = Value
			
		End Set
	End Property
	
	Public Property sOrigin() As String Implements IMTAPOBD.sOrigin
		Get
			
			Return _MTAPOBDData.sOrigin
			
		End Get
		Set(ByVal Value As String)
			
			_MTAPOBDData.sOrigin = Value
			
		End Set
	End Property
	
	Public Property sGMV() As String Implements IMTAPOBD.sGMV
		Get
			
			Return _MTAPOBDData.sGMV
			
		End Get
		Set(ByVal Value As String)
			
			_MTAPOBDData.sGMV = Value
			
		End Set
	End Property
	
	Public Property lIntraKey() As Integer Implements IMTAPOBD.lIntraKey
		Get
			
			Return _MTAPOBDData.lIntraKey
			
		End Get
		Set(ByVal Value As Integer)
			
			_MTAPOBDData.lIntraKey = Value
			
		End Set
	End Property
	
	Public Property dExpRecDate() As Integer Implements IMTAPOBD.dExpRecDate
		Get
			
			Return _MTAPOBDData.dExpRecDate
			
		End Get
		Set(ByVal Value As Integer)
			
			_MTAPOBDData.dExpRecDate = Value
			
		End Set
	End Property
	
	Public Property dRevRecDate() As Integer Implements IMTAPOBD.dRevRecDate
		Get
			
			Return _MTAPOBDData.dRevRecDate
			
		End Get
		Set(ByVal Value As Integer)
			
			_MTAPOBDData.dRevRecDate = Value
			
		End Set
	End Property
	
	Public Property cInvNet() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPOBD.cInvNet
		Get
			
			Return _MTAPOBDData.cInvNet
			
		End Get
		Set(ByVal Value As Decimal)
			
			_MTAPOBDData.cInvNet = Value
			
		End Set
	End Property
	
	Public Property sngUnitsClear() As Single Implements IMTAPOBD.sngUnitsClear
		Get
			
			Return _MTAPOBDData.sngUnitsClear
			
		End Get
		Set(ByVal Value As Single)
			
			_MTAPOBDData.sngUnitsClear = Value
			
		End Set
	End Property
	
	Public Property sUnused() As String Implements IMTAPOBD.sUnused
		Get
			
			Return _MTAPOBDData.sUnused
			
		End Get
		Set(ByVal Value As String)
			
			_MTAPOBDData.sUnused = Value
			
		End Set
	End Property
	
	''' <summary>
	''' Compares the table's Length with the RecordLen of the record type and returns True only when
	''' they are equal.
	''' </summary>
	Public Function RecordLengthIsValid() As Boolean Implements IMTAPOBD.RecordLengthIsValid
		
		RecordLengthIsValid = (_MTAPOBD.Length = _MTAPOBDData.RecordLen)
		
	End Function
	
	Public Function GetLastError() As Integer Implements IMTAPOBD.GetLastError
		
		GetLastError = _MTAPOBD.GetLastError
		
	End Function
	
	''' <summary>
	''' The clone comes from New MTAPOBD, so it owns a separate table object that Clone does not
	''' open. Only the record buffer contents are carried over.
	''' </summary>
	Public Function Clone() As IMTAPOBD Implements IMTAPOBD.Clone
		
		Dim _Clone As New MTAPOBD
		
		' The bytes are copied into the clone's own buffer, and its record reference is left
		' alone, so that record still comes from the clone's table.
		_Clone._MTAPOBDData.Buffer.CopyFrom(_MTAPOBDData.Buffer)
		
		Return _Clone
		
	End Function
	
	Public Function CRC() As Integer Implements IMTAPOBD.CRC
		
		CRC = _MTAPOBDData.CRC()
		
	End Function
	
	Public ReadOnly Property TableName() As String Implements IMTAPOBD.TableName
		Get
			
			TableName = _MTAPOBD.TableName
			
		End Get
	End Property
	
	Public ReadOnly Property Count() As Integer Implements IMTAPOBD.Count
		Get
			
			Count = _MTAPOBD.Count
			
		End Get
	End Property
	
	Public ReadOnly Property Length() As Integer Implements IMTAPOBD.Length
		Get
			
			Length = _MTAPOBD.Length
			
		End Get
	End Property
	
	Public Function ReIndex() As Boolean Implements IMTAPOBD.ReIndex
		
		ReIndex = _MTAPOBD.ReIndex
		
	End Function
	
	''' <summary>
	''' The optional arguments default to btrOpen.Normal and eTrxIDs.eTrxNone here and are passed on
	''' unchanged.
	''' </summary>
	Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAPOBD.Open
		
		Open = _MTAPOBD.Open(DataPath, FileName, OpenMode, TrxID)
		
	End Function
	
	Public Function Close() As Boolean Implements IMTAPOBD.Close
		
		Close = _MTAPOBD.Close
		
	End Function
	
	''' <summary>
	''' Key 0 takes one Integer and binds to Search(Integer). SearchByPONum makes the same call, so
	''' the two are interchangeable.
	''' </summary>
	Public Sub SearchByKey0(ByVal lPONum As Integer) Implements IMTAPOBD.SearchByKey0
		
		_MTAPOBD.Search(lPONum)
		
	End Sub
	
	Public Sub SearchByPONum(ByVal lPONum As Integer) Implements IMTAPOBD.SearchByPONum
		
		_MTAPOBD.Search(lPONum)
		
	End Sub
	
	''' <summary>
	''' PopulateKey0 to PopulateKey4 call Search, Search2, Search3, Search4 and Search5 in turn,
	''' with no key values given at this level.
	''' </summary>
	Public Sub PopulateKey0() Implements IMTAPOBD.PopulateKey0
		
		_MTAPOBD.Search()
		
	End Sub
	
	''' <summary>
	''' Key 1 uses the two-argument Search(Integer, Short) overload. It is told apart from key 0
	''' only by the extra line argument.
	''' </summary>
	Public Sub SearchByKey1(ByVal lPONum As Integer, ByVal iLine As Short) Implements IMTAPOBD.SearchByKey1
		
		_MTAPOBD.Search(lPONum, iLine)
		
	End Sub
	
	Public Sub SearchByPONumLine(ByVal lPONum As Integer, ByVal iLine As Short) Implements IMTAPOBD.SearchByPONumLine
		
		_MTAPOBD.Search(lPONum, iLine)
		
	End Sub
	
	''' <summary>
	''' Search2 is reached only from here; SearchByKey1 goes through the overloaded Search instead.
	''' </summary>
	Public Sub PopulateKey1() Implements IMTAPOBD.PopulateKey1
		
		_MTAPOBD.Search2()
		
	End Sub
	
	''' <summary>
	''' Key 2 passes two Strings, so it binds to Search(String, String). Note that PopulateKey2
	''' calls Search3, not this overload.
	''' </summary>
	Public Sub SearchByKey2(ByVal sComplete As String, ByVal sPCode As String) Implements IMTAPOBD.SearchByKey2
		
		_MTAPOBD.Search(sComplete, sPCode)
		
	End Sub
	
	Public Sub SearchByCompletePCode(ByVal sComplete As String, ByVal sPCode As String) Implements IMTAPOBD.SearchByCompletePCode
		
		_MTAPOBD.Search(sComplete, sPCode)
		
	End Sub
	
	Public Sub PopulateKey2() Implements IMTAPOBD.PopulateKey2
		
		_MTAPOBD.Search3()
		
	End Sub
	
	''' <summary>
	''' Key 3 passes a String and an Integer, so it binds to a different two-argument Search
	''' overload from key 2. Swapping the parameter types would change which key is searched.
	''' </summary>
	Public Sub SearchByKey3(ByVal sPCode As String, ByVal dPODate As Integer) Implements IMTAPOBD.SearchByKey3
		
		_MTAPOBD.Search(sPCode, dPODate)
		
	End Sub
	
	Public Sub SearchByPCodePODate(ByVal sPCode As String, ByVal dPODate As Integer) Implements IMTAPOBD.SearchByPCodePODate
		
		_MTAPOBD.Search(sPCode, dPODate)
		
	End Sub
	
	Public Sub PopulateKey3() Implements IMTAPOBD.PopulateKey3
		
		_MTAPOBD.Search4()
		
	End Sub
	
	''' <summary>
	''' Key 4 has one String and key 0 one Integer. Because these parameters are declared with fixed
	''' types, each call binds to its own overload at compile time.
	''' </summary>
	Public Sub SearchByKey4(ByVal sPCode As String) Implements IMTAPOBD.SearchByKey4
		
		_MTAPOBD.Search(sPCode)
		
	End Sub
	
	Public Sub SearchByPCode(ByVal sPCode As String) Implements IMTAPOBD.SearchByPCode
		
		_MTAPOBD.Search(sPCode)
		
	End Sub
	
	Public Sub PopulateKey4() Implements IMTAPOBD.PopulateKey4
		
		_MTAPOBD.Search5()
		
	End Sub
	
	''' <summary>
	''' Each Find asks the table to move with the given lock type (None by default) and returns the
	''' table's Boolean. It then re-reads _MTAPOBDData from the table, so property reads show the
	''' row reached. The re-read runs even when the move fails.
	''' </summary>
	Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOBD.FindLessOrEqual
		
		FindLessOrEqual = _MTAPOBD.FindLessOrEqual(LockType)
		_MTAPOBDData = _MTAPOBD.Data
		
	End Function
	
	Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOBD.FindLessThan
		
		FindLessThan = _MTAPOBD.FindLessThan(LockType)
		_MTAPOBDData = _MTAPOBD.Data
		
	End Function
	
	Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOBD.FindLast
		
		FindLast = _MTAPOBD.FindLast(LockType)
		_MTAPOBDData = _MTAPOBD.Data
		
	End Function
	
	Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOBD.FindPrevious
		
		FindPrevious = _MTAPOBD.FindPrevious(LockType)
		_MTAPOBDData = _MTAPOBD.Data
		
	End Function
	
	Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOBD.FindExact
		
		FindExact = _MTAPOBD.FindExact(LockType)
		_MTAPOBDData = _MTAPOBD.Data
		
	End Function
	
	Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOBD.FindNext
		
		FindNext = _MTAPOBD.FindNext(LockType)
		_MTAPOBDData = _MTAPOBD.Data
		
	End Function
	
	Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOBD.FindFirst
		
		FindFirst = _MTAPOBD.FindFirst(LockType)
		_MTAPOBDData = _MTAPOBD.Data
		
	End Function
	
	Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOBD.FindNearest
		
		FindNearest = _MTAPOBD.FindNearest(LockType)
		_MTAPOBDData = _MTAPOBD.Data
		
	End Function
	
	''' <summary>
	''' Update keeps the existing record reference and does not re-read Data afterwards, unlike the
	''' Find and insert paths.
	''' </summary>
	Public Function Update() As Boolean Implements IMTAPOBD.Update
		
		Update = _MTAPOBD.Update
		
	End Function
	
	''' <summary>
	''' Insert passes this instance to InsertFromSimilarTable, so a record built through the
	''' properties is inserted by the same steps as one taken from another wrapper.
	''' </summary>
	Public Function Insert() As Boolean Implements IMTAPOBD.Insert
		
		Return InsertFromSimilarTable(Me)
		
	End Function
	
	''' <summary>
	''' The table receives the result of Cloning the source's record. After the insert, this wrapper
	''' takes the table's Data, so it no longer refers to the source's record even when the source
	''' is Me.
	''' </summary>
	Public Function InsertFromSimilarTable(ByVal Table As MTAPOBD) As Boolean Implements IMTAPOBD.InsertFromSimilarTable
		
		_MTAPOBD.SetData(Table._MTAPOBDData.Clone)
		InsertFromSimilarTable = _MTAPOBD.Insert
		
		_MTAPOBDData = _MTAPOBD.Data
		
	End Function
	
	''' <summary>
	''' The table's Zap result is returned, and the record reference is not touched.
	''' </summary>
	Public Function Zap() As Boolean Implements IMTAPOBD.Zap
		
		Zap = _MTAPOBD.Zap
		
	End Function
End Class
