''' <summary>
''' Field-only counterpart of IMTACISTR: the same three properties plus a Clone returning
''' IMTACISTRRecord.
''' </summary>
Public Interface IMTACISTRRecord
    Property dActiveDate() As Integer
    Property sngLRPerc() As Single
    Property sngHRPerc() As Single
    Function Clone() As IMTACISTRRecord
End Interface
