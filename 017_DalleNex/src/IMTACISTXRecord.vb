' Declares the field-only counterpart of IMTACISTX: the same twenty-six properties with matching
' Currency marshaling on the eight amounts, and a Clone returning IMTACISTXRecord, with no table
' operations.
Imports System.Runtime.InteropServices

Public Interface IMTACISTXRecord
    Property dRetDate() As Integer
    Property lNamID() As Integer
    Property sChqPrinted() As String
    Property dPmtDate() As Integer
    Property lPmtBatch() As Integer
    Property sCode() As String
    Property sVerificationStatus() As String
    Property sVerificationRef() As String
    Property sReturnRef() As String
    Property sType() As String
    Property sYEN() As String
    Property sCountry() As String
    Property sUTR() As String
    Property sChgWho() As String
    Property dChgDate() As Integer
    Property lCISTreatment() As Integer
    Property cGrossPmtAllocAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cVATAllocAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCISOtherNonTaxableAllocAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCISOtherTaxableAllocAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' sngCISRate is the only Single among the money-related fields, so it does not share the
    ''' four-decimal Currency form and holds about seven significant digits.
    ''' </summary>
    Property sngCISRate() As Single
    Property cCISAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCISLabourAllocAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCISMaterialsAllocAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sPayMethod() As String
    Function Clone() As IMTACISTXRecord
End Interface
