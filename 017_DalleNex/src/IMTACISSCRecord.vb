''' <summary>
''' Declares the record-only counterpart of IMTACISSC: the same twenty-four properties with the same
''' names and types, and a Clone returning IMTACISSCRecord. It has none of the table members such as
''' Open, the Search and Find methods or Insert, so code that needs only field values can depend on
''' this smaller contract.
''' </summary>
Public Interface IMTACISSCRecord
    Property lNamID() As Integer
    Property sPLCode() As String
    Property sBusType() As String
    Property sUseLegalName() As String
    Property sTradingName() As String
    Property sLegalName() As String
    Property sForename() As String
    Property sMiddlename() As String
    Property sSurname() As String
    Property sNINO() As String
    Property sUTR() As String
    Property sCoRegNo() As String
    Property dLastVerified() As Integer
    Property sVerificationStatus() As String
    Property sVerificationRef() As String
    Property sPaymentFrequency() As String
    Property sPartnershipUTR() As String
    Property sPartnershipName() As String
    Property sPre07Type() As String
    Property sPre07CardOrCert() As String
    Property sPre07Reference() As String
    Property dPre07ValidFrom() As Integer
    Property dPre07ValidTo() As Integer
    Property sUnused() As String
    Function Clone() As IMTACISSCRecord
End Interface
