''' <summary>
''' Row-only shape holding just sType; Clone returns another record of this interface.
''' </summary>
Public Interface IMTAV201Record

    Property sType() As String
    Function Clone() As IMTAV201Record

End Interface
