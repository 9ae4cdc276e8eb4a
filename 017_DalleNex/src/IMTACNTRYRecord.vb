''' <summary>
''' Field-only counterpart of IMTACNTRY: the same seven String properties plus a Clone returning
''' IMTACNTRYRecord.
''' </summary>
Public Interface IMTACNTRYRecord
    Property sCode() As String
    Property sECCode() As String
    Property sISCode() As String
    Property sName() As String
    Property sNotes() As String
    Property sVATNoMask() As String
    Property sECMemberState() As String
    Function Clone() As IMTACNTRYRecord
End Interface
