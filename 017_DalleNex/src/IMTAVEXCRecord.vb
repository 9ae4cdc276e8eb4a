Option Strict Off
Option Explicit On

''' <summary>
''' An interface defintion for the MTAVEXC record
''' </summary>
''' <remarks>
''' </remarks>
Public Interface IMTAVEXCRecord
  ''' <summary>
  ''' Gets or sets the dDate column
  ''' </summary>
  ''' <remarks></remarks>
  Property dDate() As Integer

  ''' <summary>
  ''' Gets or sets the lBatch column
  ''' </summary>
  ''' <remarks></remarks>
  Property lBatch() As Integer

  ''' <summary>
  ''' Gets or sets the sType column
  ''' </summary>
  ''' <remarks></remarks>
  Property sType() As String

  ''' <summary>
  ''' Gets or sets the sDesc column
  ''' </summary>
  ''' <remarks></remarks>
  Property sDesc() As String

  ''' <summary>
  ''' Returns a copy of this MTAVEXC record
  ''' </summary>
  ''' <returns>A copy of this record</returns>
  ''' <remarks></remarks>
  Function Clone() As IMTAVEXCRecord

End Interface
