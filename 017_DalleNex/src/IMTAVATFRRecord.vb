Option Strict Off
Option Explicit On

''' <summary>
''' An interface defintion for the MTAVATFR record
''' </summary>
''' <remarks>
''' </remarks>
Public Interface IMTAVATFRRecord
  ''' <summary>
  ''' Gets or sets the dFromDate column
  ''' </summary>
  ''' <remarks></remarks>
  Property dFromDate() As Integer

  ''' <summary>
  ''' Gets or sets the sngFlatRatePerc column
  ''' </summary>
  ''' <remarks></remarks>
  Property sngFlatRatePerc() As Single

  ''' <summary>
  ''' Gets or sets the sUsedForSubmission column
  ''' </summary>
  ''' <remarks></remarks>
  Property sUsedForSubmission() As String

  ''' <summary>
  ''' Gets or sets the sUnused column
  ''' </summary>
  ''' <remarks></remarks>
  Property sUnused() As String

  ''' <summary>
  ''' Returns a copy of this MTAVATFR record
  ''' </summary>
  ''' <returns>A copy of this record</returns>
  ''' <remarks></remarks>
  Function Clone() As IMTAVATFRRecord

End Interface
