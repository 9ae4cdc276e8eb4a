' Describes the same row fields as IMTATRAD but has no open, search or write members, so it
' carries row values only. Its Clone returns another record of this interface rather than a table
' handle.
Imports System.Runtime.InteropServices

Public Interface IMTATRADRecord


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
	''' As in the table interface, these four amounts are marshaled as Currency. They keep at most
	''' four decimal places, so 0.00005 cannot be represented.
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
	Property dGMVDate() As Integer
	Property dInvDate() As Integer
	Property dChgDate() As Integer
	Property sChgWho() As String
	Property sUnused() As String
	Function Clone() As IMTATRADRecord

End Interface
