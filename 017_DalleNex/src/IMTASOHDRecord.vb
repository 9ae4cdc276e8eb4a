' Declares a record-only view with the same property names and types, in the same order, as
' IMTASOHD. It has none of IMTASOHD's table members: no Open or Close, no key selection, no Find,
' and no Insert, Update or Zap. Code that only needs to hold or pass field values can depend on
' this smaller interface instead of a table object. Clone is typed to return IMTASOHDRecord rather
' than the table interface, so copies stay within the record-only shape.
Imports System.Runtime.InteropServices
Public Interface IMTASOHDRecord

    Property sCCode() As String

    Property sInvoiced() As String

    Property sType() As String

    Property lSONum() As Integer

    Property dSODate() As Integer

    Property lLastInvNum() As Integer

    Property dLstInv() As Integer

    Property dLstShp() As Integer

    Property dExpShp() As Integer

    Property sInvName() As String

    Property sInvPostCode() As String

    Property sInvCountry() As String

    Property sInvContact() As String

    Property sInvEmail() As String

    Property sInvECCode() As String

    Property sShpCode() As String

    Property sShpName() As String

    ''' <summary>
    ''' This is indexed like its counterpart on IMTASOHD. Code that copies fields between the two
    ''' interfaces must loop over the index, because a single property assignment cannot copy every
    ''' entry.
    ''' </summary>
    Property sShpAddr(ByVal x As Integer) As String

    Property sShpPostCode() As String

    Property sShpCountry() As String

    Property sShpContact() As String

    Property sShpEmail() As String

    Property sShpECCode() As String

    Property sEDITransaction() As String

    Property sPayVAT() As String

    Property iTerms() As Short

    Property sDesc() As String

    Property sCustOrd() As String

    Property sChgWho() As String

    Property sByteAlign() As String

    Property dChgDate() As Integer

    Property lInvNum() As Integer

    Property sngDiscPer() As Single

    Property iDiscDays() As Short

    Property iCopies() As Short

    ''' <summary>
    ''' The Decimal amount properties here carry the same Currency marshalling as on IMTASOHD. A
    ''' value passed through COM keeps at most four decimal places on either interface, so copying
    ''' between them over COM loses nothing further.
    ''' </summary>
    Property cServAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property sPrintOrder() As String

    Property sISDelTerms() As String

    Property iISDelMode() As Short

    Property sSlsp() As String

    Property sUpdateStock() As String

    Property sUserComplete() As String

    Property sChgVAT() As String

    Property lEDIVersion() As Integer

    ''' <summary>
    ''' This is the only Double in the record; the other d-prefixed fields are Integer, so generic
    ''' date handling must treat it separately.
    ''' </summary>
    Property dPostDateTime() As Double

    Property iCWOBank() As Short

    Property sCWOPmtAction() As String

    Property sCWOUnused() As String

    Property dCWOPmtDate() As Integer

    Property sCWORef() As String

    Property sCWOChqNo() As String

    Property dCWOChqDate() As Integer

    Property sCWONote() As String

    Property cCWOPmtAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cCWOInvAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cCWOAllocDisc() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cCWOAllocCash() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property sSlip() As String

    Property sMarketCode() As String

    Property cOrdNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cOrdCostAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cOrdServAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cOrdSDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cOrdVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property sKeyType() As String

    Property sXMLInvoice() As String

    Property sInvType() As String

    Property sIsIR35() As String

    Property sDiscMethod() As String

    Property sProjectCode() As String

    Property sCWOIsProtx() As String

    Property sngOverallDisc() As Single

    Property sIsRetailOrder() As String

    Property cMaxRCSLAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cInvRCSLAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property lCWOProtxLogID() As Integer

    Property dExpPayDate() As Integer

    Property cFCOrdNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cFCOrdVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cFCOrdDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property sFCCode() As String

    Property dblFCRate() As Double

    Property cFCCWOPmtAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cFCCWOInvAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cFCCWOAllocDisc() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cFCCWOAllocCost() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property lOrdWeightInGrams() As Integer

    ''' <summary>
    ''' Typed to return this record interface rather than IMTASOHD, so callers cannot reach table
    ''' operations through the copy.
    ''' </summary>
    Function Clone() As IMTASOHDRecord

End Interface
