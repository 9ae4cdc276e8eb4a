Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' An interface defintion for the MTAVATRT record
''' </summary>
''' <remarks>
''' </remarks>
Public Interface IMTAVATRTRecord
  ''' <summary>
  ''' Gets or sets the lRecordId column
  ''' </summary>
  ''' <remarks></remarks>
  Property lRecordId() As Integer

  ''' <summary>
  ''' Gets or sets the sRefNum column
  ''' </summary>
  ''' <remarks></remarks>
  Property sRefNum() As String

  ''' <summary>
  ''' Gets or sets the dDateSubmitted column
  ''' </summary>
  ''' <remarks></remarks>
  Property dDateSubmitted() As Integer

  ''' <summary>
  ''' Gets or sets the sVATCancelled column
  ''' </summary>
  ''' <remarks></remarks>
  Property sVATCancelled() As String

  ''' <summary>
  ''' Gets or sets the sSubmittedBy column
  ''' </summary>
  ''' <remarks></remarks>
  Property sSubmittedBy() As String

  ''' <summary>
  ''' Gets or sets the lBankPaymentBatchId column
  ''' </summary>
  ''' <remarks></remarks>
  Property lBankPaymentBatchId() As Integer

  ''' <summary>
  ''' Gets or sets the lFlatRateBatchId column
  ''' </summary>
  ''' <remarks></remarks>
  Property lFlatRateBatchId() As Integer

  ''' <summary>
  ''' Gets or sets the cVATValuesAdjustment column
  ''' </summary>
  ''' <remarks></remarks>
  Property cVATValuesAdjustment(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

  ''' <summary>
  ''' Gets or sets the cVATValuesSubmitted column
  ''' </summary>
  ''' <remarks></remarks>
  Property cVATValuesSubmitted(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

  ''' <summary>
  ''' Gets or sets the sNotes column
  ''' </summary>
  ''' <remarks></remarks>
  Property sNotes() As String

  ''' <summary>
  ''' Gets or sets the dDatePaid column
  ''' </summary>
  ''' <remarks></remarks>
  Property dDatePaid() As Integer

  ''' <summary>
  ''' Gets or sets the dStartDate column
  ''' </summary>
  ''' <remarks></remarks>
  Property dStartDate() As Integer

  ''' <summary>
  ''' Gets or sets the dEndDate column
  ''' </summary>
  ''' <remarks></remarks>
  Property dEndDate() As Integer

  ''' <summary>
  ''' Gets or sets the sFileMethod column
  ''' </summary>
  ''' <remarks></remarks>
  Property sFileMethod() As String

  ''' <summary>
  ''' Gets or sets the sLegacy column
  ''' </summary>
  ''' <remarks></remarks>
  Property sLegacy() As String

  ''' <summary>
  ''' Gets or sets the sCashAccounting column
  ''' </summary>
  ''' <remarks></remarks>
  Property sCashAccounting() As String

  ''' <summary>
  ''' Gets or sets the sLegacyHasBeenCalculated column
  ''' </summary>
  ''' <remarks></remarks>
  Property sLegacyHasBeenCalculated() As String

  ''' <summary>
  ''' Gets or sets the dDateFiled column
  ''' </summary>
  ''' <remarks></remarks>
  Property dDateFiled() As Integer

  ''' <summary>
  ''' Gets or sets the cVATFlatRateAdjustment column
  ''' </summary>
  ''' <remarks></remarks>
  Property cVATFlatRateAdjustment() As <MarshalAs(UnmanagedType.Currency)> Decimal

  ''' <summary>
  ''' Gets or sets the sProdVer column
  ''' </summary>
  ''' <remarks></remarks>
  Property sProdVer() As String

  ''' <summary>
  ''' Gets or sets the sBuffer1 column
  ''' </summary>
  ''' <remarks></remarks>
  Property sBuffer1() As String

  ''' <summary>
  ''' Gets or sets the iMajVer column
  ''' </summary>
  ''' <remarks></remarks>
  Property iMajVer() As Short

  ''' <summary>
  ''' Gets or sets the iMinVer column
  ''' </summary>
  ''' <remarks></remarks>
  Property iMinVer() As Short

  ''' <summary>
  ''' Gets or sets the lBuildNum column
  ''' </summary>
  ''' <remarks></remarks>
  Property lBuildNum() As Integer

  ''' <summary>
  ''' Gets or sets the lVarNoteId column
  ''' </summary>
  ''' <remarks></remarks>
  Property lVarNoteId() As Integer

  ''' <summary>
  ''' Gets or sets the cVAT3ESValuesCalculated column
  ''' </summary>
  ''' <remarks></remarks>
  Property cVAT3ESValuesCalculated(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

  ''' <summary>
  ''' Gets or sets the cVAT3ESValuesAdjustment column
  ''' </summary>
  ''' <remarks></remarks>
  Property cVAT3ESValuesAdjustment(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

  ''' <summary>
  ''' Gets or sets the cVAT3ESValuesSubmitted column
  ''' </summary>
  ''' <remarks></remarks>
  Property cVAT3ESValuesSubmitted(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

  ''' <summary>
  ''' Returns a copy of this MTAVATRT record
  ''' </summary>
  ''' <returns>A copy of this record</returns>
  ''' <remarks></remarks>
  Function Clone() As IMTAVATRTRecord

End Interface
