' Declares the field-only counterpart of IMTACISST: the same eight properties and Currency
' marshaling, plus a Clone returning IMTACISSTRecord, with no table operations.
Imports System.Runtime.InteropServices

Public Interface IMTACISSTRecord
    Property lUniqueID() As Integer
    Property lCISSSID() As Integer
    Property lNamID() As Integer
    Property iTaxYear() As Short
    Property iTaxMonth() As Short
    Property cTotal() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cWithheld() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cPaid() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Function Clone() As IMTACISSTRecord
End Interface
