' Declares the fields of one record as properties, with no table access of its own. Text is
' String, small whole numbers are Short, fractional values are Single, money is Decimal marked for
' COM Currency marshalling, and the d-prefixed fields are 32-bit Integer. Four fields take an
' Integer index, and Clone returns another object behind the same interface. Option Strict On here
' rejects implicit narrowing conversions and late binding.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

Public Interface IMTAPOHDRecord

  Property sCode() As String
  Property sStatus() As String
  Property sComplete() As String
  Property sByteAlign1() As String
  Property lPONum() As Integer
  ''' <summary>
  ''' dPODate and the other d-prefixed members are Integer, not Date, so callers convert to and from
  ''' the implementation's encoding themselves.
  ''' </summary>
  Property dPODate() As Integer
  Property dLstInv() As Integer
  Property dExpRecDate() As Integer
  Property sSupName() As String
  Property sSupPostCode() As String
  Property sSupCountry() As String
  Property sSupEmail() As String
  Property sSupContact() As String
  Property sSupECCode() As String
  Property sShpCode() As String
  Property sShpName() As String
  Property sShpAddr(ByVal x As Integer) As String
  Property sShpPostCode() As String
  Property sShpCountry() As String
  Property sShpEmail() As String
  Property sShpContact() As String
  Property sShpECCode() As String
  Property iCopies() As Short
  Property sDesc() As String
  Property sSuppord() As String
  Property sShipVia() As String
  Property sVATType() As String
  Property iDiscDays() As Short
  Property sngDiscPerc() As Single
  Property dInvDate() As Integer
  Property sInvNum() As String
  Property sngInvDiscPerc() As Single
  Property iInvDiscDays() As Short
  Property iISDelMode() As Short
  Property sISDelTerms() As String
  Property sApproved(ByVal x As Integer) As String
  ''' <summary>
  ''' The Currency attribute applies when the value crosses COM interop. Currency is a 64-bit
  ''' integer scaled by 10,000, so only four decimal places remain, and 12.34567 cannot pass through
  ''' exactly.
  ''' </summary>
  Property cNetAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cVATAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property cDiscAblAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property dDiscDue() As Integer
  Property sCostCentre() As String
  Property sGS() As String
  Property cServAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property dBatchDate() As Integer
  Property lBatch() As Integer
  Property sInvComplete() As String
  Property sUserComplete() As String
  Property sOrderedBy() As String
  Property sChgWho() As String
  Property dChgDate() As Integer
  Property lEDIVersion() As Integer
  Property cOrdAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
  Property sTagCode() As String
  Property sDropShipToCustomer() As String
  Property sDropShipCustCode() As String
  Property dExpPayDate() As Integer
  Property sUnused() As String

  Function Clone() As IMTAPOHDRecord

End Interface
