Option Strict Off
Option Explicit On

''' <summary>
''' An interface defintion for the MTAVAUD record
''' </summary>
''' <remarks>
''' </remarks>
Public Interface IMTAVAUDRecord
  ''' <summary>
  ''' Gets or sets the lId column
  ''' </summary>
  ''' <remarks></remarks>
  Property lId() As Integer

  ''' <summary>
  ''' Gets or sets the dtDateTime column
  ''' </summary>
  ''' <remarks></remarks>
  Property dtDateTime() As Double

  ''' <summary>
  ''' Gets or sets the sUserCode column
  ''' </summary>
  ''' <remarks></remarks>
  Property sUserCode() As String

  ''' <summary>
  ''' Gets or sets the sProgram column
  ''' </summary>
  ''' <remarks></remarks>
  Property sProgram() As String

  ''' <summary>
  ''' Gets or sets the sEvent column
  ''' </summary>
  ''' <remarks></remarks>
  Property sEvent() As String

  ''' <summary>
  ''' Gets or sets the sType column
  ''' </summary>
  ''' <remarks></remarks>
  Property sType() As String

  ''' <summary>
  ''' Returns a copy of this MTAVAUD record
  ''' </summary>
  ''' <returns>A copy of this record</returns>
  ''' <remarks></remarks>
  Function Clone() As IMTAVAUDRecord

End Interface
