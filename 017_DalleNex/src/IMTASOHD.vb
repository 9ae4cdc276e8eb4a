' Declares the contract for a record-oriented table object. It has one read-write property for
' each record field. It also has members to open and close the table, to choose and fill one of
' eleven keys (0 to 10), to move through records with eight Find methods, and to insert, update or
' clear records. Table-level facts come from read-only TableName, Count and Length. As an
' interface it fixes only the signatures and types. It enforces no order of calls; any sequence
' such as Open, search, Find and Update is up to the implementation.
Imports System.Runtime.InteropServices
Imports MELLENIA.Common.Data.BTR.BTRConstants
Public Interface IMTASOHD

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
    ''' This is the only property here that takes an index, so VB callers read and write it as
    ''' sShpAddr(i). The range of i that is accepted depends on the implementing class, not on this
    ''' declaration.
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
    ''' The Currency MarshalAs on this and every other c-prefixed Decimal property affects only
    ''' marshalling through COM interop; managed callers see a plain Decimal. Across COM the value
    ''' travels as an OLE CY, a 64-bit integer scaled by 10,000. For example, 12.3456 travels as
    ''' 123456, anything past the fourth decimal place is rounded away, and magnitudes beyond about
    ''' 922 trillion do not fit.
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
    ''' Every other d-prefixed member is an Integer, but this one is a Double. Code that copies or
    ''' compares date fields generically must handle it separately.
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

    Function RecordLengthIsValid() As Boolean

    Function GetLastError() As Integer

    ''' <summary>
    ''' The return type is the interface, so a caller can ask for a copy without knowing the
    ''' concrete class.
    ''' </summary>
    Function Clone() As IMTASOHD

    Function CRC() As Integer

    ReadOnly Property TableName() As String

    ReadOnly Property Count() As Integer

    ReadOnly Property Length() As Integer

    Function ReIndex() As Boolean

    ''' <summary>
    ''' In VB, optional defaults are compiled into each call site. A call made through an IMTASOHD
    ''' reference that omits FileName, OpenMode or TrxID therefore gets the values written here
    ''' (btrOpen.Normal, eTrxIDs.eTrxNone and the FileName default), even if the implementing class
    ''' declares different ones.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean

    Function Close() As Boolean

    ''' <summary>
    ''' Keys 0 through 10 all follow one pattern: a numbered SearchByKeyN, then a named SearchBy
    ''' method with exactly the same parameter list, then a parameterless PopulateKeyN.
    ''' </summary>
    Sub SearchByKey0(ByVal sCCode As String)

    Sub SearchByCCode(ByVal sCCode As String)

    Sub PopulateKey0()

    ''' <summary>
    ''' The parameter order here differs from the order in which the properties are declared;
    ''' sKeyType comes first, although its property is declared near the end. Because sKeyType and
    ''' sInvoiced are both String, swapping them still compiles.
    ''' </summary>
    Sub SearchByKey1(ByVal sKeyType As String, ByVal sInvoiced As String, ByVal lSONum As Integer)

    Sub SearchByKeyTypeInvoicedSONum(ByVal sKeyType As String, ByVal sInvoiced As String, ByVal lSONum As Integer)

    Sub PopulateKey1()

    Sub SearchByKey2(ByVal lSONum As Integer)

    Sub SearchBySONum(ByVal lSONum As Integer)

    Sub PopulateKey2()

    ''' <summary>
    ''' Three String parameters come before the Integer date, so the compiler will not catch a
    ''' positional mix-up among sCCode, sKeyType and sInvoiced.
    ''' </summary>
    Sub SearchByKey3(ByVal sCCode As String, ByVal sKeyType As String, ByVal sInvoiced As String, ByVal dSODate As Integer)

    Sub SearchByCCodeKeyTypeInvoicedSODate(ByVal sCCode As String, ByVal sKeyType As String, ByVal sInvoiced As String, ByVal dSODate As Integer)

    Sub PopulateKey3()

    Sub SearchByKey4(ByVal dExpShp As Integer)

    Sub SearchByExpShp(ByVal dExpShp As Integer)

    Sub PopulateKey4()

    Sub SearchByKey5(ByVal sMarketCode As String)

    Sub SearchByMarketCode(ByVal sMarketCode As String)

    Sub PopulateKey5()

    Sub SearchByKey6(ByVal sCCode As String, ByVal lSONum As Integer)

    Sub SearchByCCodeSONum(ByVal sCCode As String, ByVal lSONum As Integer)

    Sub PopulateKey6()

    Sub SearchByKey7(ByVal dSODate As Integer)

    Sub SearchBySODate(ByVal dSODate As Integer)

    Sub PopulateKey7()

    ''' <summary>
    ''' This takes sInvoiced before sCCode, the reverse of their relative order in SearchByKey3.
    ''' Both are String, so mixing up the two calls still compiles.
    ''' </summary>
    Sub SearchByKey8(ByVal sInvoiced As String, ByVal sCCode As String)

    Sub SearchByInvoicedCCode(ByVal sInvoiced As String, ByVal sCCode As String)

    Sub PopulateKey8()

    Sub SearchByKey9(ByVal sInvoiced As String, ByVal sSlsp As String)

    Sub SearchByInvoicedSlsp(ByVal sInvoiced As String, ByVal sSlsp As String)

    Sub PopulateKey9()

    Sub SearchByKey10(ByVal sInvoiced As String, ByVal lSONum As Integer)

    Sub SearchByInvoicedSONum(ByVal sInvoiced As String, ByVal lSONum As Integer)

    Sub PopulateKey10()

    ''' <summary>
    ''' All eight Find methods share this signature. When the argument is omitted in a call through
    ''' this interface, LockType is btrLock.None.
    ''' </summary>
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    Function Update() As Boolean

    Function Insert() As Boolean

    ''' <summary>
    ''' The parameter is the concrete MTASOHD class, not IMTASOHD. Another implementation of this
    ''' interface cannot be passed here, and the interface itself depends on that class.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTASOHD) As Boolean

    Function Zap() As Boolean

End Interface
