' Contract for an object that presents one stored table's row as typed properties and also carries
' the calls to open the table, pick one of six keys, move between rows, and insert, update, clear
' or reindex. Every data call returns a Boolean or an Integer, so failures show up as return
' values; GetLastError gives an Integer code, and no exception appears in any signature. Field
' values and key setup both sit on the same instance, which is why several members take no
' arguments.
Imports System.Runtime.InteropServices

Public Interface IMTATRAD

	ReadOnly Property TableName() As String
	Property sRetDate() As String
	Property iRetPage() As Short
	Property iRetLine() As Short
	Property sBranch() As String
	Property sAD() As String
	Property sCode() As String
	Property sPeriod() As String
	Property iOrdLine() As Short
	Property lOrdNum() As Integer
	Property lBatch() As Integer
	Property lIntraKey() As Integer
	Property sISCommCode() As String
	Property sCurCode() As String
	Property sCurSource() As String
	Property sngRate() As Single
	''' <summary>
	''' Currency marshaling sends the Decimal as an 8-byte integer scaled by 10,000. For example,
	''' 12.34 travels as 123400, and any digits past the fourth decimal place cannot be carried.
	''' </summary>
	Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cFAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cReval() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cEMUAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property sngEMURate() As Single
	Property sDelTerms() As String
	Property sTrxType1() As String
	Property lNetMass() As Integer
	Property lISSuppUnits() As Integer
	Property sTrxType2() As String
	Property sDestination() As String
	Property sMode() As String
	Property sOrigin() As String
	Property lNoConsign() As Integer
	Property sTradRef() As String
	Property sDesc() As String
	Property sInclSSD() As String
	Property sngQty() As Single
	Property sGMV() As String
	''' <summary>
	''' The three d-prefixed fields are declared as Integer rather than Date, so callers must do any
	''' conversion to or from a calendar value themselves.
	''' </summary>
	Property dGMVDate() As Integer
	Property dInvDate() As Integer
	Property dChgDate() As Integer
	Property sChgWho() As String
	Property sUnused() As String
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTATRAD
	''' <summary>
	''' Only DataPath is required. If FileName is omitted it passes an empty string, OpenMode falls
	''' back to btrOpen.Normal, and TrxID falls back to eTrxNone.
	''' </summary>
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As TASDBFile.btrOpen = TASDBFile.btrOpen.Normal, Optional ByVal TrxID As TASDBFile.eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	ReadOnly Property Count() As Integer
	Function Close() As Boolean
	Sub SearchByKey0(ByVal sAD As String, ByVal lOrdNum As Integer, ByVal iOrdLine As Short)
	''' <summary>
	''' Takes the same parameter list as SearchByKey0. Each numbered key from 0 to 5 has a named
	''' twin like this one with identical parameters.
	''' </summary>
	Sub SearchByADOrdNumOrdLine(ByVal sAD As String, ByVal lOrdNum As Integer, ByVal iOrdLine As Short)
	''' <summary>
	''' Takes no arguments, so any key it builds can only come from state already held on the
	''' instance, not from values the caller passes.
	''' </summary>
	Sub PopulateKey0()
	Sub SearchByKey1(ByVal lBatch As Integer)
	Sub SearchByBatch(ByVal lBatch As Integer)
	Sub PopulateKey1()
	Sub SearchByKey2(ByVal sAD As String, ByVal sCode As String)
	Sub SearchByADCode(ByVal sAD As String, ByVal sCode As String)
	Sub PopulateKey2()
	Sub SearchByKey3(ByVal sAD As String, ByVal sPeriod As String)
	Sub SearchByADPeriod(ByVal sAD As String, ByVal sPeriod As String)
	Sub PopulateKey3()
	Sub SearchByKey4(ByVal sAD As String, ByVal sGMV As String)
	Sub SearchByADGMV(ByVal sAD As String, ByVal sGMV As String)
	Sub PopulateKey4()
	Sub SearchByKey5(ByVal lIntraKey As Integer)
	Sub SearchByIntraKey(ByVal lIntraKey As Integer)
	Sub PopulateKey5()
	ReadOnly Property Length() As Integer
	''' <summary>
	''' Each Find function defaults LockType to btrLock.None, so a caller must pass a lock type
	''' explicitly to get any lock.
	''' </summary>
	Function FindExact(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
	Function FindLessOrEqual(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
	Function FindLessThan(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
	Function FindLast(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
	Function FindPrevious(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
	Function FindNext(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
	Function FindFirst(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
	Function FindNearest(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
	Function Update() As Boolean

	Function Insert() As Boolean
	''' <summary>
	''' Accepts the concrete MTATRAD class rather than this interface, so another implementation of
	''' IMTATRAD cannot be passed here.
	''' </summary>
	Function InsertFromSimilarTable(Table As MTATRAD) As Boolean
	Function Zap() As Boolean
	Function CRC() As Integer
	Function ReIndex() As Boolean

End Interface
