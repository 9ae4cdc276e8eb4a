' Declares record and table contracts for two tables, MTAHLIN and MTAFNSCR, each split the same
' way. A Record interface holds the field properties and a Clone. The table interface repeats
' those fields and adds Open and Close, key selection, eight Find variants and the writes. The
' SearchBy subs return nothing and the Find methods take no key values, so a lookup must set a key
' on one object and then call Find on that same object. The c-prefixed Decimal fields carry a
' Currency marshalling attribute.
Imports System
Imports System.Runtime.InteropServices
#Region "MTAHLIN"
''' <summary>
''' This is the field-only view of an MTAHLIN row. Its Clone returns this record contract, so the
''' copy exposes no Open, Find or write members.
''' </summary>
Public Interface IMTAHLINRecord
    Property sPMS() As String
    Property dInvDate() As Integer
    Property lInvNum() As Integer
    Property dOrdDate() As Integer
    Property lOrdNum() As Integer
    Property sSlsp() As String
    Property sCode() As String
    Property sCategory() As String
    Property sTraderRef() As String
    Property sInvName() As String
    Property sInvPostCode() As String
    Property sInvCountry() As String
    Property sInvContact() As String
    Property sInvEmail() As String
    Property sInvECCode() As String
    Property sInvVATNo() As String
    Property sShpCode() As String
    Property sShpName() As String
    ''' <summary>
    ''' sShpAddr is the only parameterised property in these contracts. The contract sets no range
    ''' for its Integer argument, so range handling falls to the implementing class.
    ''' </summary>
    Property sShpAddr(ByVal x As Integer) As String
    Property sShpPostCode() As String
    Property sShpCountry() As String
    Property sShpContact() As String
    Property sShpEmail() As String
    Property sShpECCode() As String
    Property sISDelTerms() As String
    Property sByteAlign1() As String
    ''' <summary>
    ''' The MarshalAs attribute sits on the return type. When the property is called through COM,
    ''' the Decimal travels as a 64-bit integer scaled by 10,000, so 12.3456 crosses as 123456. A
    ''' value beyond about plus or minus 922 trillion, or with more than four decimal places, cannot
    ''' be carried exactly in that form.
    ''' </summary>
    Property cFCNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFCVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFCDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' dblFCRate is a Double while the amounts around it are Decimal. Multiplying the two yields a
    ''' Double, and storing that result back in a Decimal property needs an explicit CDec under
    ''' Option Strict.
    ''' </summary>
    Property dblFCRate() As Double
    Property sFCCode() As String
    Property sByteAlign2() As String
    Property sEDITransaction() As String
    Property sVATCalcLT() As String
    Property sUpdateStock() As String
    Property sCWO() As String
    Property sCommSM() As String
    Property cCommAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sngCommPerc() As Single
    Property dBatchDate() As Integer
    Property lBatch() As Integer
    Property sngDiscPer() As Single
    Property iDiscDays() As Short
    Property iCopies() As Short
    Property cCostAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cServAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cSDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property iISDelMode() As Short
    Property sMarketCode() As String
    Property sType() As String
    Property sOptInvType() As String
    Property sOptPrtCodes() As String
    Property sOptPrtVATCol() As String
    Property sOptPrtHeadPos() As String
    Property sOptPrtShowBox() As String
    Property sOptPrtShowCWO() As String
    Property sOptPrtLineDisc() As String
    Property sOptPrtVATDetail() As String
    Property sIsIR35Trx() As String
    Property sDiscMethod() As String
    Property sngOverallDisc() As Single
    Property sIsRetailInvoice() As String
    Property sProjectCode() As String
    Property sDesc() As String
    Property sByteAlign3() As String
    Property lShipWeightInGrams() As Integer
    Property sUnused() As String
    Property lUniqueID() As Integer
    Function Clone() As IMTAHLINRecord
End Interface

''' <summary>
''' This table contract holds the current row's field values together with the table operations on
''' one object. A search therefore overwrites the same state that later field reads return.
''' </summary>
Public Interface IMTAHLIN
    Property sPMS() As String
    Property dInvDate() As Integer
    Property lInvNum() As Integer
    Property dOrdDate() As Integer
    Property lOrdNum() As Integer
    Property sSlsp() As String
    Property sCode() As String
    Property sCategory() As String
    Property sTraderRef() As String
    Property sInvName() As String
    Property sInvPostCode() As String
    Property sInvCountry() As String
    Property sInvContact() As String
    Property sInvEmail() As String
    Property sInvECCode() As String
    Property sInvVATNo() As String
    Property sShpCode() As String
    Property sShpName() As String
    Property sShpAddr(ByVal x As Integer) As String
    Property sShpPostCode() As String
    Property sShpCountry() As String
    Property sShpContact() As String
    Property sShpEmail() As String
    Property sShpECCode() As String
    Property sISDelTerms() As String
    Property sByteAlign1() As String
    Property cFCNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFCVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFCDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property dblFCRate() As Double
    Property sFCCode() As String
    Property sByteAlign2() As String
    Property sEDITransaction() As String
    Property sVATCalcLT() As String
    Property sUpdateStock() As String
    Property sCWO() As String
    Property sCommSM() As String
    Property cCommAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sngCommPerc() As Single
    Property dBatchDate() As Integer
    Property lBatch() As Integer
    Property sngDiscPer() As Single
    Property iDiscDays() As Short
    Property iCopies() As Short
    Property cCostAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cServAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cSDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property iISDelMode() As Short
    Property sMarketCode() As String
    Property sType() As String
    Property sOptInvType() As String
    Property sOptPrtCodes() As String
    Property sOptPrtVATCol() As String
    Property sOptPrtHeadPos() As String
    Property sOptPrtShowBox() As String
    Property sOptPrtShowCWO() As String
    Property sOptPrtLineDisc() As String
    Property sOptPrtVATDetail() As String
    Property sIsIR35Trx() As String
    Property sDiscMethod() As String
    Property sngOverallDisc() As Single
    Property sIsRetailInvoice() As String
    Property sProjectCode() As String
    Property sDesc() As String
    Property sByteAlign3() As String
    Property lShipWeightInGrams() As Integer
    Property sUnused() As String
    Property lUniqueID() As Integer
    'functions
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    ''' <summary>
    ''' Unlike the record Clone, this returns the full IMTAHLIN, so the copy also carries Open, the
    ''' searches, Find and the writes.
    ''' </summary>
    Function Clone() As IMTAHLIN
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required. OpenMode defaults to btrOpen.Normal and TrxID to
    ''' eTrxIDs.eTrxNone, so a bare Open(path) call uses both of those.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' Key 0 takes its parameters as sPMS, lOrdNum, lInvNum, but the fields are declared with
    ''' lInvNum before lOrdNum. Both numbers are Integer, so passing them swapped compiles without
    ''' complaint and searches with the values reversed.
    ''' </summary>
    Sub SearchByKey0(ByVal sPMS As String, ByVal lOrdNum As Integer, ByVal lInvNum As Integer)
    ''' <summary>
    ''' This named search has the same parameter list as SearchByKey0. The same pairing holds for
    ''' keys 1 to 4, and each PopulateKeyN takes no arguments.
    ''' </summary>
    Sub SearchByPMSOrdNumInvNum(ByVal sPMS As String, ByVal lOrdNum As Integer, ByVal lInvNum As Integer)
    Sub PopulateKey0()
    ''' <summary>
    ''' Key 1 selects on lBatch alone. Key 3 reaches lBatch only after sMarketCode and dBatchDate,
    ''' so a search by batch number without those two values needs key 1.
    ''' </summary>
    Sub SearchByKey1(ByVal lBatch As Integer)
    Sub SearchByBatch(ByVal lBatch As Integer)
    Sub PopulateKey1()
    ''' <summary>
    ''' Key 2 shares its first and last parts, sPMS and lInvNum, with key 0, but puts sCode in the
    ''' middle where key 0 has lOrdNum.
    ''' </summary>
    Sub SearchByKey2(ByVal sPMS As String, ByVal sCode As String, ByVal lInvNum As Integer)
    Sub SearchByPMSCodeInvNum(ByVal sPMS As String, ByVal sCode As String, ByVal lInvNum As Integer)
    Sub PopulateKey2()
    Sub SearchByKey3(ByVal sMarketCode As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer)
    Sub SearchByMarketCodeBatchDateBatch(ByVal sMarketCode As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer)
    Sub PopulateKey3()
    ''' <summary>
    ''' Key 4 is this table's only two-part key: sSlsp, then dBatchDate.
    ''' </summary>
    Sub SearchByKey4(ByVal sSlsp As String, ByVal dBatchDate As Integer)
    Sub SearchBySlspBatchDate(ByVal sSlsp As String, ByVal dBatchDate As Integer)
    Sub PopulateKey4()
    ''' <summary>
    ''' Each Find method takes only an optional btrLock, None by default, and returns a Boolean. A
    ''' lock must be requested on each call. When a call returns False, the Integer from
    ''' GetLastError is the only further detail this contract offers.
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
    ''' The copy source is the concrete MTAHLIN class, not IMTAHLIN.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAHLIN) As Boolean
    Function Zap() As Boolean
End Interface
#End Region
#Region "MTAFNSCR"
''' <summary>
''' This is the field-only MTAFNSCR row. iLine and iLoc are Short, so values above 32,767 cannot be
''' stored in them.
''' </summary>
Public Interface IMTAFNSCRRecord
    Property sName() As String
    Property iLine() As Short
    Property sOp() As String
    Property sVarName() As String
    Property sPrtDet() As String
    Property sPrtCurr() As String
    Property iLoc() As Short
    Property sOp1() As String
    Property sOp2() As String
    Property sCalcOp() As String
    Property sPercentBase() As String
    Property sDC() As String
    Property sDesc() As String
    Property sAccFilter() As String
    Function Clone() As IMTAFNSCRRecord
End Interface

Public Interface IMTAFNSCR
    Property sName() As String
    Property iLine() As Short
    Property sOp() As String
    Property sVarName() As String
    Property sPrtDet() As String
    Property sPrtCurr() As String
    Property iLoc() As Short
    Property sOp1() As String
    Property sOp2() As String
    Property sCalcOp() As String
    Property sPercentBase() As String
    Property sDC() As String
    Property sDesc() As String
    Property sAccFilter() As String
    'functions
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAFNSCR
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' Key 0 is this table's only key: sName, then the Short iLine. SearchByNameLine takes the same
    ''' two arguments in the same order.
    ''' </summary>
    Sub SearchByKey0(ByVal sName As String, ByVal iLine As Short)
    Sub SearchByNameLine(ByVal sName As String, ByVal iLine As Short)
    Sub PopulateKey0()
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
    ''' As with the other tables, the copy source is the concrete MTAFNSCR class.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAFNSCR) As Boolean
    Function Zap() As Boolean
End Interface
#End Region
