' Declares the six field properties of IMTAPRF on their own, with no table operations, plus a
' Clone typed to this interface.
Option Strict On
Option Explicit On

Public Interface IMTAPRFRecord

  Property sUserCode() As String
  Property sFormName() As String
  Property sRemember() As String
  Property lControlType(ByVal x As Integer) As Integer
  Property lControlIndex(ByVal x As Integer) As Integer
  Property sControlValue(ByVal x As Integer) As String

  Function Clone() As IMTAPRFRecord

End Interface
