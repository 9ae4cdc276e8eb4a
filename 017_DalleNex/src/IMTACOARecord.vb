' Declares the field contract for one record: scalar codes, text and identifiers, plus four amount
' properties each indexed by a year and a period enumeration. Clone returns the same interface
' type, so a copy can be handled without knowing the implementing class.
Imports System.Runtime.InteropServices

Public Interface IMTACOARecord
	Property lUniqueID() As Integer
	Property sCat() As String
	Property lNLAcct() As Integer
	Property sNLDept() As String
	Property sDesc() As String
	Property sType() As String
	Property sDC() As String
	Property sClosed() As String
	Property sCSIStatus() As String
	Property lAnalType() As Integer
	Property dtLastUpdate() As Double
	''' <summary>
	''' Each amount is marshalled as an OLE Automation currency, a 64-bit integer scaled by 10,000.
	''' Only four decimal places cross interop, so 12.3456 travels as 123456.
	''' </summary>
	Property cCrAmt(Year As elvaLixYear, Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cDrAmt(Year As elvaLixYear, Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cMinAmt(Year As elvaLixYear, Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cMaxAmt(Year As elvaLixYear, Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Function Clone() As IMTACOARecord
End Interface
