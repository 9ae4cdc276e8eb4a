' Holds the same eight fields as the table interface above but no table operations. Clone returns
' this record interface.
Imports System.Runtime.InteropServices

Public Interface IMTACFLOWRecord
    Property lUniqueID() As Integer
    Property sCode() As String
    Property lTrxType() As Integer
    Property dDueDate() As Integer
    Property sDescription() As String
    Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property lOrdNum() As Integer
    Property sTrxRef() As String
    Function Clone() As IMTACFLOWRecord
End Interface
