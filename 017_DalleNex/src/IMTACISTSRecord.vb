''' <summary>
''' Declares a record contract of three fields, lNamID, dActiveDate and sStatus, plus Clone.
''' </summary>
Public Interface IMTACISTSRecord
    Property lNamID() As Integer
    Property dActiveDate() As Integer
    Property sStatus() As String
    Function Clone() As IMTACISTSRecord
End Interface
