Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' An interface defintion for the MTAVAT record
''' </summary>
''' <remarks>
''' </remarks>
Public Interface IMTAVATRecord
  ''' <summary>
  ''' Gets or sets the sCurrent column
  ''' </summary>
  ''' <remarks></remarks>
  Property sCurrent() As String

  ''' <summary>
  ''' Gets or sets the sIndicator column
  ''' </summary>
  ''' <remarks></remarks>
  Property sIndicator() As String

  ''' <summary>
  ''' Gets or sets the bSysCalced column
  ''' </summary>
  ''' <remarks></remarks>
  Property bSysCalced() As Short

  ''' <summary>
  ''' Gets or sets the lBatch column
  ''' </summary>
  ''' <remarks></remarks>
  Property lBatch() As Integer

  ''' <summary>
  ''' Gets or sets the sRetDate column
  ''' </summary>
  ''' <remarks></remarks>
  Property sRetDate() As String

  ''' <summary>
  ''' Gets or sets the sECSLDate column
  ''' </summary>
  ''' <remarks></remarks>
  Property sECSLDate() As String

  ''' <summary>
  ''' Gets or sets the dBatchDate column
  ''' </summary>
  ''' <remarks></remarks>
  Property dBatchDate() As Integer

  ''' <summary>
  ''' Gets or sets the sIO column
  ''' </summary>
  ''' <remarks></remarks>
  Property sIO() As String

  ''' <summary>
  ''' Gets or sets the sCode column
  ''' </summary>
  ''' <remarks></remarks>
  Property sCode() As String

  ''' <summary>
  ''' Gets or sets the sTrxRef column
  ''' </summary>
  ''' <remarks></remarks>
  Property sTrxRef() As String

  ''' <summary>
  ''' Gets or sets the sSource column
  ''' </summary>
  ''' <remarks></remarks>
  Property sSource() As String

  ''' <summary>
  ''' Gets or sets the sType column
  ''' </summary>
  ''' <remarks></remarks>
  Property sType() As String

  ''' <summary>
  ''' Gets or sets the cCost column
  ''' </summary>
  ''' <remarks></remarks>
  Property cCost() As <MarshalAs(UnmanagedType.Currency)> Decimal

  ''' <summary>
  ''' Gets or sets the sYEN column
  ''' </summary>
  ''' <remarks></remarks>
  Property sYEN() As String

  ''' <summary>
  ''' Gets or sets the sCountry column
  ''' </summary>
  ''' <remarks></remarks>
  Property sCountry() As String

  ''' <summary>
  ''' Gets or sets the sVATNum column
  ''' </summary>
  ''' <remarks></remarks>
  Property sVATNum() As String

  ''' <summary>
  ''' Gets or sets the sGS column
  ''' </summary>
  ''' <remarks></remarks>
  Property sGS() As String

  ''' <summary>
  ''' Gets or sets the sChgWho column
  ''' </summary>
  ''' <remarks></remarks>
  Property sChgWho() As String

  ''' <summary>
  ''' Gets or sets the dChgDate column
  ''' </summary>
  ''' <remarks></remarks>
  Property dChgDate() As Integer

  ''' <summary>
  ''' Gets or sets the cServiceAmt column
  ''' </summary>
  ''' <remarks></remarks>
  Property cServiceAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

  ''' <summary>
  ''' Gets or sets the cVATAmt column
  ''' </summary>
  ''' <remarks></remarks>
  Property cVATAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

  ''' <summary>
  ''' Gets or sets the sngVatRate column
  ''' </summary>
  ''' <remarks></remarks>
  Property sngVatRate(ByVal x As Integer) As Single

  ''' <summary>
  ''' Gets or sets the lCVATBankAcc column
  ''' </summary>
  ''' <remarks></remarks>
  Property lCVATBankAcc() As Integer

  ''' <summary>
  ''' Gets or sets the sCVATBankDep column
  ''' </summary>
  ''' <remarks></remarks>
  Property sCVATBankDep() As String

  ''' <summary>
  ''' Gets or sets the iCVATUnAllocRate column
  ''' </summary>
  ''' <remarks></remarks>
  Property iCVATUnAllocRate() As Short

  ''' <summary>
  ''' Gets or sets the sHasRCSL column
  ''' </summary>
  ''' <remarks></remarks>
  Property sHasRCSL() As String

  ''' <summary>
  ''' Gets or sets the sIsCISTransaction column
  ''' </summary>
  ''' <remarks></remarks>
  Property sIsCISTransaction() As String

  ''' <summary>
  ''' Gets or sets the cCISLabourAmt column
  ''' </summary>
  ''' <remarks></remarks>
  Property cCISLabourAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

  ''' <summary>
  ''' Gets or sets the cCISMaterialAmt column
  ''' </summary>
  ''' <remarks></remarks>
  Property cCISMaterialAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

  ''' <summary>
  ''' Gets or sets the cCISOtherTaxableAmt column
  ''' </summary>
  ''' <remarks></remarks>
  Property cCISOtherTaxableAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

  ''' <summary>
  ''' Gets or sets the cRCSLAmt column
  ''' </summary>
  ''' <remarks></remarks>
  Property cRCSLAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

  ''' <summary>
  ''' Returns a copy of this MTAVAT record
  ''' </summary>
  ''' <returns>A copy of this record</returns>
  ''' <remarks></remarks>
  Function Clone() As IMTAVATRecord

End Interface
