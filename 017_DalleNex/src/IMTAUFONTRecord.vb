''' <summary>
''' Row-only shape matching IMTAUFONT's nine fields; Clone returns another record rather than a
''' table handle.
''' </summary>
Public Interface IMTAUFONTRecord

 
    Property sUser() As String
    Property sProg() As String
    Property iRepNo() As Short
    Property sType() As String
    Property iElement() As Short
    Property sName() As String
    Property sngSize() As Single
    Property lColour() As Integer
    Property iStyle() As Short
    Function Clone() As IMTAUFONTRecord


End Interface
