' Declares the field-only counterpart of IMTACISSS: the same eleven properties, the same Currency
' marshaling on the three amounts, and a Clone returning IMTACISSSRecord, with no table
' operations.
Imports System.Runtime.InteropServices

Public Interface IMTACISSSRecord
    Property lUniqueID() As Integer
    Property dSubmissionDate() As Integer
    Property iTaxYear() As Short
    Property iTaxMonth() As Short
    Property lSubcontractorCount() As Integer
    Property cTotal() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cWithheld() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cPaid() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sUser() As String
    Property sStatus() As String
    Property sCorrelationID() As String
    Function Clone() As IMTACISSSRecord
End Interface
