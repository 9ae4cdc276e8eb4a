Option Strict Off
Option Explicit On

''' <summary>
''' An interface defintion for the MTAVATR record
''' </summary>
''' <remarks>
''' </remarks>
Public Interface IMTAVATRRecord
  ''' <summary>
  ''' Gets or sets the iNum column
  ''' </summary>
  ''' <remarks></remarks>
  Property iNum() As Short

  ''' <summary>
  ''' Gets or sets the sBASDACode column
  ''' </summary>
  ''' <remarks></remarks>
  Property sBASDACode() As String

  ''' <summary>
  ''' Gets or sets the sngRate column
  ''' </summary>
  ''' <remarks></remarks>
  Property sngRate() As Single

  ''' <summary>
  ''' Gets or sets the lNLAcct column
  ''' </summary>
  ''' <remarks></remarks>
  Property lNLAcct() As Integer

  ''' <summary>
  ''' Gets or sets the sNLDept column
  ''' </summary>
  ''' <remarks></remarks>
  Property sNLDept() As String

  ''' <summary>
  ''' Gets or sets the sDesc column
  ''' </summary>
  ''' <remarks></remarks>
  Property sDesc() As String

  ''' <summary>
  ''' Gets or sets the sIrlResale column
  ''' </summary>
  ''' <remarks></remarks>
  Property sIrlResale() As String

  ''' <summary>
  ''' Gets or sets the sInUse column
  ''' </summary>
  ''' <remarks></remarks>
  Property sInUse() As String

  ''' <summary>
  ''' Returns a copy of this MTAVATR record
  ''' </summary>
  ''' <returns>A copy of this record</returns>
  ''' <remarks></remarks>
  Function Clone() As IMTAVATRRecord

End Interface
