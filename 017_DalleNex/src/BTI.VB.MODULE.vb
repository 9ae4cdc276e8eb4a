Imports System.Runtime.InteropServices

''' <summary>
''' Every account field below reads and writes straight through to c, the data class that t
''' hands out. Nothing is stored on this class itself, so whatever c points to at the moment is
''' what the properties show.
''' </summary>
Public Class MTANAM
    Implements DalleNex.IMTANAM

    ''' <summary>
    ''' sSLCode is the value behind key 0, and it is also the second part of keys 4, 5 and 6.
    ''' </summary>
    Property sSLCode() As String Implements IMTANAM.sSLCode
        Get
            Return c.sSLCode
        End Get
        Set(ByVal value As String)
            c.sSLCode = value
        End Set
    End Property
    ''' <summary>
    ''' sPLCode is the value behind key 1, and it is also the second part of key 7.
    ''' </summary>
    Property sPLCode() As String Implements IMTANAM.sPLCode
        Get
            Return c.sPLCode
        End Get
        Set(ByVal value As String)
            c.sPLCode = value
        End Set
    End Property
    ''' <summary>
    ''' sName is the value behind key 8.
    ''' </summary>
    Property sName() As String Implements IMTANAM.sName
        Get
            Return c.sName
        End Get
        Set(ByVal value As String)
            c.sName = value
        End Set
    End Property
    ''' <summary>
    ''' The index is passed to c unchanged and is not checked here, so the valid range for x is
    ''' whatever c's address array allows. The same holds for every other property that takes x.
    ''' </summary>
    Property sAddr(x As Integer) As String Implements IMTANAM.sAddr
        Get
            Return c.sAddr(x)
        End Get
        Set(ByVal value As String)
            c.sAddr(x) = value
        End Set
    End Property
    ''' <summary>
    ''' sSLPostCode is the value behind key 2.
    ''' </summary>
    Property sSLPostCode() As String Implements IMTANAM.sSLPostCode
        Get
            Return c.sSLPostCode
        End Get
        Set(ByVal value As String)
            c.sSLPostCode = value
        End Set
    End Property
    ''' <summary>
    ''' sPLPostCode is the value behind key 3.
    ''' </summary>
    Property sPLPostCode() As String Implements IMTANAM.sPLPostCode
        Get
            Return c.sPLPostCode
        End Get
        Set(ByVal value As String)
            c.sPLPostCode = value
        End Set
    End Property
    Property sCountry() As String Implements IMTANAM.sCountry
        Get
            Return c.sCountry
        End Get
        Set(ByVal value As String)
            c.sCountry = value
        End Set
    End Property
    Property sWebSite() As String Implements IMTANAM.sWebSite
        Get
            Return c.sWebSite
        End Get
        Set(ByVal value As String)
            c.sWebSite = value
        End Set
    End Property
    Property sSLContact(x As Integer) As String Implements IMTANAM.sSLContact
        Get
            Return c.sSLContact(x)
        End Get
        Set(ByVal value As String)
            c.sSLContact(x) = value
        End Set
    End Property
    Property sSLSalute(x As Integer) As String Implements IMTANAM.sSLSalute
        Get
            Return c.sSLSalute(x)
        End Get
        Set(ByVal value As String)
            c.sSLSalute(x) = value
        End Set
    End Property
    Property sSLTel(x As Integer) As String Implements IMTANAM.sSLTel
        Get
            Return c.sSLTel(x)
        End Get
        Set(ByVal value As String)
            c.sSLTel(x) = value
        End Set
    End Property
    Property sOldSLTelExt(x As Integer) As String Implements IMTANAM.sOldSLTelExt
        Get
            Return c.sOldSLTelExt(x)
        End Get
        Set(ByVal value As String)
            c.sOldSLTelExt(x) = value
        End Set
    End Property
    Property sSLFax(x As Integer) As String Implements IMTANAM.sSLFax
        Get
            Return c.sSLFax(x)
        End Get
        Set(ByVal value As String)
            c.sSLFax(x) = value
        End Set
    End Property
    Property sSLSaluteFlag(x As Integer) As String Implements IMTANAM.sSLSaluteFlag
        Get
            Return c.sSLSaluteFlag(x)
        End Get
        Set(ByVal value As String)
            c.sSLSaluteFlag(x) = value
        End Set
    End Property
    Property sSLEMail(x As Integer) As String Implements IMTANAM.sSLEMail
        Get
            Return c.sSLEMail(x)
        End Get
        Set(ByVal value As String)
            c.sSLEMail(x) = value
        End Set
    End Property
    Property sPLContact(x As Integer) As String Implements IMTANAM.sPLContact
        Get
            Return c.sPLContact(x)
        End Get
        Set(ByVal value As String)
            c.sPLContact(x) = value
        End Set
    End Property
    Property sPLSalute(x As Integer) As String Implements IMTANAM.sPLSalute
        Get
            Return c.sPLSalute(x)
        End Get
        Set(ByVal value As String)
            c.sPLSalute(x) = value
        End Set
    End Property
    Property sPLTel(x As Integer) As String Implements IMTANAM.sPLTel
        Get
            Return c.sPLTel(x)
        End Get
        Set(ByVal value As String)
            c.sPLTel(x) = value
        End Set
    End Property
    Property sOldPLTelExt(x As Integer) As String Implements IMTANAM.sOldPLTelExt
        Get
            Return c.sOldPLTelExt(x)
        End Get
        Set(ByVal value As String)
            c.sOldPLTelExt(x) = value
        End Set
    End Property
    Property sPLFax(x As Integer) As String Implements IMTANAM.sPLFax
        Get
            Return c.sPLFax(x)
        End Get
        Set(ByVal value As String)
            c.sPLFax(x) = value
        End Set
    End Property
    Property sPLSaluteFlag(x As Integer) As String Implements IMTANAM.sPLSaluteFlag
        Get
            Return c.sPLSaluteFlag(x)
        End Get
        Set(ByVal value As String)
            c.sPLSaluteFlag(x) = value
        End Set
    End Property
    Property sPLEMail(x As Integer) As String Implements IMTANAM.sPLEMail
        Get
            Return c.sPLEMail(x)
        End Get
        Set(ByVal value As String)
            c.sPLEMail(x) = value
        End Set
    End Property
    Property dStDate() As Integer Implements IMTANAM.dStDate
        Get
            Return c.dStDate
        End Get
        Set(ByVal value As Integer)
            c.dStDate = value
        End Set
    End Property
    Property sPayVAT() As String Implements IMTANAM.sPayVAT
        Get
            Return c.sPayVAT
        End Get
        Set(ByVal value As String)
            c.sPayVAT = value
        End Set
    End Property
    Property sGetStmt() As String Implements IMTANAM.sGetStmt
        Get
            Return c.sGetStmt
        End Get
        Set(ByVal value As String)
            c.sGetStmt = value
        End Set
    End Property
    Property sCustType() As String Implements IMTANAM.sCustType
        Get
            Return c.sCustType
        End Get
        Set(ByVal value As String)
            c.sCustType = value
        End Set
    End Property
    Property sDynamicDiscount() As String Implements IMTANAM.sDynamicDiscount
        Get
            Return c.sDynamicDiscount
        End Get
        Set(ByVal value As String)
            c.sDynamicDiscount = value
        End Set
    End Property
    ''' <summary>
    ''' sSalesPerson is the first part of key 5, ahead of sSLCode.
    ''' </summary>
    Property sSalesPerson() As String Implements IMTANAM.sSalesPerson
        Get
            Return c.sSalesPerson
        End Get
        Set(ByVal value As String)
            c.sSalesPerson = value
        End Set
    End Property
    Property sSendMail() As String Implements IMTANAM.sSendMail
        Get
            Return c.sSendMail
        End Get
        Set(ByVal value As String)
            c.sSendMail = value
        End Set
    End Property
    ''' <summary>
    ''' On the COM side this Decimal is marshalled as CURRENCY, which is a 64-bit integer scaled
    ''' by 10,000. Only four decimal places survive, so 12.34567 cannot cross exactly. Values
    ''' beyond about ±922,337,203,685,477 do not fit at all. The same applies to every
    ''' Currency-marshalled amount below.
    ''' </summary>
    Property cSLCrLimit() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cSLCrLimit
        Get
            Return c.cSLCrLimit
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            c.cSLCrLimit = value
        End Set
    End Property
    Property dSLOldInvDate() As Integer Implements IMTANAM.dSLOldInvDate
        Get
            Return c.dSLOldInvDate
        End Get
        Set(ByVal value As Integer)
            c.dSLOldInvDate = value
        End Set
    End Property
    Property cSLOldInvAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cSLOldInvAmt
        Get
            Return c.cSLOldInvAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            c.cSLOldInvAmt = value
        End Set
    End Property
    Property dSLOldBatDate() As Integer Implements IMTANAM.dSLOldBatDate
        Get
            Return c.dSLOldBatDate
        End Get
        Set(ByVal value As Integer)
            c.dSLOldBatDate = value
        End Set
    End Property
    Property cSLSOrdAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cSLSOrdAmt
        Get
            Return c.cSLSOrdAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            c.cSLSOrdAmt = value
        End Set
    End Property
    Property dSLLastSale() As Integer Implements IMTANAM.dSLLastSale
        Get
            Return c.dSLLastSale
        End Get
        Set(ByVal value As Integer)
            c.dSLLastSale = value
        End Set
    End Property
    Property dSLLastPmt() As Integer Implements IMTANAM.dSLLastPmt
        Get
            Return c.dSLLastPmt
        End Get
        Set(ByVal value As Integer)
            c.dSLLastPmt = value
        End Set
    End Property
    Property lSLAvgPmtDays() As Integer Implements IMTANAM.lSLAvgPmtDays
        Get
            Return c.lSLAvgPmtDays
        End Get
        Set(ByVal value As Integer)
            c.lSLAvgPmtDays = value
        End Set
    End Property
    Property lSLAvgPmtCalcd() As Integer Implements IMTANAM.lSLAvgPmtCalcd
        Get
            Return c.lSLAvgPmtCalcd
        End Get
        Set(ByVal value As Integer)
            c.lSLAvgPmtCalcd = value
        End Set
    End Property
    ''' <summary>
    ''' Discount percentages are Single, so only about seven significant digits are held. A
    ''' value such as 2.5 is exact, but 12.3456789 is not.
    ''' </summary>
    Property sngSLLUDiscPerc() As Single Implements IMTANAM.sngSLLUDiscPerc
        Get
            Return c.sngSLLUDiscPerc
        End Get
        Set(ByVal value As Single)
            c.sngSLLUDiscPerc = value
        End Set
    End Property
    Property sngSLStdDiscPerc() As Single Implements IMTANAM.sngSLStdDiscPerc
        Get
            Return c.sngSLStdDiscPerc
        End Get
        Set(ByVal value As Single)
            c.sngSLStdDiscPerc = value
        End Set
    End Property
    Property iSLLUDiscDays() As Short Implements IMTANAM.iSLLUDiscDays
        Get
            Return c.iSLLUDiscDays
        End Get
        Set(ByVal value As Short)
            c.iSLLUDiscDays = value
        End Set
    End Property
    Property iSLStdDiscDays() As Short Implements IMTANAM.iSLStdDiscDays
        Get
            Return c.iSLStdDiscDays
        End Get
        Set(ByVal value As Short)
            c.iSLStdDiscDays = value
        End Set
    End Property
    Property cPLCrLimit() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cPLCrLimit
        Get
            Return c.cPLCrLimit
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            c.cPLCrLimit = value
        End Set
    End Property
    Property dPLOldInvDate() As Integer Implements IMTANAM.dPLOldInvDate
        Get
            Return c.dPLOldInvDate
        End Get
        Set(ByVal value As Integer)
            c.dPLOldInvDate = value
        End Set
    End Property
    Property cPLOldInvAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cPLOldInvAmt
        Get
            Return c.cPLOldInvAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            c.cPLOldInvAmt = value
        End Set
    End Property
    Property dPLOldBatDate() As Integer Implements IMTANAM.dPLOldBatDate
        Get
            Return c.dPLOldBatDate
        End Get
        Set(ByVal value As Integer)
            c.dPLOldBatDate = value
        End Set
    End Property
    Property cPLPOrdAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cPLPOrdAmt
        Get
            Return c.cPLPOrdAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            c.cPLPOrdAmt = value
        End Set
    End Property
    Property dPLLastPurch() As Integer Implements IMTANAM.dPLLastPurch
        Get
            Return c.dPLLastPurch
        End Get
        Set(ByVal value As Integer)
            c.dPLLastPurch = value
        End Set
    End Property
    Property dPLLastPmt() As Integer Implements IMTANAM.dPLLastPmt
        Get
            Return c.dPLLastPmt
        End Get
        Set(ByVal value As Integer)
            c.dPLLastPmt = value
        End Set
    End Property
    Property lPLAvgPmtCalcd() As Integer Implements IMTANAM.lPLAvgPmtCalcd
        Get
            Return c.lPLAvgPmtCalcd
        End Get
        Set(ByVal value As Integer)
            c.lPLAvgPmtCalcd = value
        End Set
    End Property
    Property lPLAvgPmtDays() As Integer Implements IMTANAM.lPLAvgPmtDays
        Get
            Return c.lPLAvgPmtDays
        End Get
        Set(ByVal value As Integer)
            c.lPLAvgPmtDays = value
        End Set
    End Property
    Property sngPLLUDiscPerc() As Single Implements IMTANAM.sngPLLUDiscPerc
        Get
            Return c.sngPLLUDiscPerc
        End Get
        Set(ByVal value As Single)
            c.sngPLLUDiscPerc = value
        End Set
    End Property
    Property sngPLStdDiscPerc() As Single Implements IMTANAM.sngPLStdDiscPerc
        Get
            Return c.sngPLStdDiscPerc
        End Get
        Set(ByVal value As Single)
            c.sngPLStdDiscPerc = value
        End Set
    End Property
    Property iPLLUDiscDays() As Short Implements IMTANAM.iPLLUDiscDays
        Get
            Return c.iPLLUDiscDays
        End Get
        Set(ByVal value As Short)
            c.iPLLUDiscDays = value
        End Set
    End Property
    Property iPLStdDiscDays() As Short Implements IMTANAM.iPLStdDiscDays
        Get
            Return c.iPLStdDiscDays
        End Get
        Set(ByVal value As Short)
            c.iPLStdDiscDays = value
        End Set
    End Property
    Property dStopDate() As Integer Implements IMTANAM.dStopDate
        Get
            Return c.dStopDate
        End Get
        Set(ByVal value As Integer)
            c.dStopDate = value
        End Set
    End Property
    Property sStopWho() As String Implements IMTANAM.sStopWho
        Get
            Return c.sStopWho
        End Get
        Set(ByVal value As String)
            c.sStopWho = value
        End Set
    End Property
    Property sOnStop() As String Implements IMTANAM.sOnStop
        Get
            Return c.sOnStop
        End Get
        Set(ByVal value As String)
            c.sOnStop = value
        End Set
    End Property
    Property iStopDays() As Short Implements IMTANAM.iStopDays
        Get
            Return c.iStopDays
        End Get
        Set(ByVal value As Short)
            c.iStopDays = value
        End Set
    End Property
    Property sUseEPmt() As String Implements IMTANAM.sUseEPmt
        Get
            Return c.sUseEPmt
        End Get
        Set(ByVal value As String)
            c.sUseEPmt = value
        End Set
    End Property
    Property sBACSRef() As String Implements IMTANAM.sBACSRef
        Get
            Return c.sBACSRef
        End Get
        Set(ByVal value As String)
            c.sBACSRef = value
        End Set
    End Property
    Property sBACSBeneficiary() As String Implements IMTANAM.sBACSBeneficiary
        Get
            Return c.sBACSBeneficiary
        End Get
        Set(ByVal value As String)
            c.sBACSBeneficiary = value
        End Set
    End Property
    Property sBACSBankName() As String Implements IMTANAM.sBACSBankName
        Get
            Return c.sBACSBankName
        End Get
        Set(ByVal value As String)
            c.sBACSBankName = value
        End Set
    End Property
    Property sBACSSortCode() As String Implements IMTANAM.sBACSSortCode
        Get
            Return c.sBACSSortCode
        End Get
        Set(ByVal value As String)
            c.sBACSSortCode = value
        End Set
    End Property
    Property sBACSBankAcct() As String Implements IMTANAM.sBACSBankAcct
        Get
            Return c.sBACSBankAcct
        End Get
        Set(ByVal value As String)
            c.sBACSBankAcct = value
        End Set
    End Property
    Property sBACSBuildSoc() As String Implements IMTANAM.sBACSBuildSoc
        Get
            Return c.sBACSBuildSoc
        End Get
        Set(ByVal value As String)
            c.sBACSBuildSoc = value
        End Set
    End Property
    Property sCCNum() As String Implements IMTANAM.sCCNum
        Get
            Return c.sCCNum
        End Get
        Set(ByVal value As String)
            c.sCCNum = value
        End Set
    End Property
    Property iCCIssMth() As Short Implements IMTANAM.iCCIssMth
        Get
            Return c.iCCIssMth
        End Get
        Set(ByVal value As Short)
            c.iCCIssMth = value
        End Set
    End Property
    Property iCCIssYear() As Short Implements IMTANAM.iCCIssYear
        Get
            Return c.iCCIssYear
        End Get
        Set(ByVal value As Short)
            c.iCCIssYear = value
        End Set
    End Property
    Property iCCExpMth() As Short Implements IMTANAM.iCCExpMth
        Get
            Return c.iCCExpMth
        End Get
        Set(ByVal value As Short)
            c.iCCExpMth = value
        End Set
    End Property
    Property iCCExpYear() As Short Implements IMTANAM.iCCExpYear
        Get
            Return c.iCCExpYear
        End Get
        Set(ByVal value As Short)
            c.iCCExpYear = value
        End Set
    End Property
    Property iCCIssueNo() As Short Implements IMTANAM.iCCIssueNo
        Get
            Return c.iCCIssueNo
        End Get
        Set(ByVal value As Short)
            c.iCCIssueNo = value
        End Set
    End Property
    Property sCCType() As String Implements IMTANAM.sCCType
        Get
            Return c.sCCType
        End Get
        Set(ByVal value As String)
            c.sCCType = value
        End Set
    End Property
    Property sCCName() As String Implements IMTANAM.sCCName
        Get
            Return c.sCCName
        End Get
        Set(ByVal value As String)
            c.sCCName = value
        End Set
    End Property
    Property sCCCName() As String Implements IMTANAM.sCCCName
        Get
            Return c.sCCCName
        End Get
        Set(ByVal value As String)
            c.sCCCName = value
        End Set
    End Property
    Property sCCAddr(x As Integer) As String Implements IMTANAM.sCCAddr
        Get
            Return c.sCCAddr(x)
        End Get
        Set(ByVal value As String)
            c.sCCAddr(x) = value
        End Set
    End Property
    Property sCCPostCode() As String Implements IMTANAM.sCCPostCode
        Get
            Return c.sCCPostCode
        End Get
        Set(ByVal value As String)
            c.sCCPostCode = value
        End Set
    End Property
    Property sCCCountry() As String Implements IMTANAM.sCCCountry
        Get
            Return c.sCCCountry
        End Get
        Set(ByVal value As String)
            c.sCCCountry = value
        End Set
    End Property
    Property sDUNSNumber() As String Implements IMTANAM.sDUNSNumber
        Get
            Return c.sDUNSNumber
        End Get
        Set(ByVal value As String)
            c.sDUNSNumber = value
        End Set
    End Property
    Property iPLDefLeadTime() As Short Implements IMTANAM.iPLDefLeadTime
        Get
            Return c.iPLDefLeadTime
        End Get
        Set(ByVal value As Short)
            c.iPLDefLeadTime = value
        End Set
    End Property
    Property iSLDefDaysToPay() As Short Implements IMTANAM.iSLDefDaysToPay
        Get
            Return c.iSLDefDaysToPay
        End Get
        Set(ByVal value As Short)
            c.iSLDefDaysToPay = value
        End Set
    End Property
    Property iPLDefDaysToPay() As Short Implements IMTANAM.iPLDefDaysToPay
        Get
            Return c.iPLDefDaysToPay
        End Get
        Set(ByVal value As Short)
            c.iPLDefDaysToPay = value
        End Set
    End Property
    Property lSLVarNoteId() As Integer Implements IMTANAM.lSLVarNoteId
        Get
            Return c.lSLVarNoteId
        End Get
        Set(ByVal value As Integer)
            c.lSLVarNoteId = value
        End Set
    End Property
    Property lPLVarNoteId() As Integer Implements IMTANAM.lPLVarNoteId
        Get
            Return c.lPLVarNoteId
        End Get
        Set(ByVal value As Integer)
            c.lPLVarNoteId = value
        End Set
    End Property
    Property sSepaIbanGenerated() As String Implements IMTANAM.sSepaIbanGenerated
        Get
            Return c.sSepaIbanGenerated
        End Get
        Set(ByVal value As String)
            c.sSepaIbanGenerated = value
        End Set
    End Property
    Property sFlag(x As Integer) As String Implements IMTANAM.sFlag
        Get
            Return c.sFlag(x)
        End Get
        Set(ByVal value As String)
            c.sFlag(x) = value
        End Set
    End Property
    Property sSLIsCashOnlyAcct() As String Implements IMTANAM.sSLIsCashOnlyAcct
        Get
            Return c.sSLIsCashOnlyAcct
        End Get
        Set(ByVal value As String)
            c.sSLIsCashOnlyAcct = value
        End Set
    End Property
    Property sPLIsCashOnlyAcct() As String Implements IMTANAM.sPLIsCashOnlyAcct
        Get
            Return c.sPLIsCashOnlyAcct
        End Get
        Set(ByVal value As String)
            c.sPLIsCashOnlyAcct = value
        End Set
    End Property
    Property sIsVATRegd() As String Implements IMTANAM.sIsVATRegd
        Get
            Return c.sIsVATRegd
        End Get
        Set(ByVal value As String)
            c.sIsVATRegd = value
        End Set
    End Property
    Property sIsCIS() As String Implements IMTANAM.sIsCIS
        Get
            Return c.sIsCIS
        End Get
        Set(ByVal value As String)
            c.sIsCIS = value
        End Set
    End Property
    Property sSLAvgPmtDaysReset() As String Implements IMTANAM.sSLAvgPmtDaysReset
        Get
            Return c.sSLAvgPmtDaysReset
        End Get
        Set(ByVal value As String)
            c.sSLAvgPmtDaysReset = value
        End Set
    End Property
    Property sPLAvgPmtDaysReset() As String Implements IMTANAM.sPLAvgPmtDaysReset
        Get
            Return c.sPLAvgPmtDaysReset
        End Get
        Set(ByVal value As String)
            c.sPLAvgPmtDaysReset = value
        End Set
    End Property
    Property sEECCntryCode() As String Implements IMTANAM.sEECCntryCode
        Get
            Return c.sEECCntryCode
        End Get
        Set(ByVal value As String)
            c.sEECCntryCode = value
        End Set
    End Property
    Property sVATNum() As String Implements IMTANAM.sVATNum
        Get
            Return c.sVATNum
        End Get
        Set(ByVal value As String)
            c.sVATNum = value
        End Set
    End Property
    ''' <summary>
    ''' sSLCat is the first part of key 4, ahead of sSLCode.
    ''' </summary>
    Property sSLCat() As String Implements IMTANAM.sSLCat
        Get
            Return c.sSLCat
        End Get
        Set(ByVal value As String)
            c.sSLCat = value
        End Set
    End Property
    ''' <summary>
    ''' sPLCat is the first part of key 7, ahead of sPLCode.
    ''' </summary>
    Property sPLCat() As String Implements IMTANAM.sPLCat
        Get
            Return c.sPLCat
        End Get
        Set(ByVal value As String)
            c.sPLCat = value
        End Set
    End Property
    Property lDefPLExpAcc(x As Integer) As Integer Implements IMTANAM.lDefPLExpAcc
        Get
            Return c.lDefPLExpAcc(x)
        End Get
        Set(ByVal value As Integer)
            c.lDefPLExpAcc(x) = value
        End Set
    End Property
    Property lDefSLIncAcc(x As Integer) As Integer Implements IMTANAM.lDefSLIncAcc
        Get
            Return c.lDefSLIncAcc(x)
        End Get
        Set(ByVal value As Integer)
            c.lDefSLIncAcc(x) = value
        End Set
    End Property
    Property sDefPLExpDep(x As Integer) As String Implements IMTANAM.sDefPLExpDep
        Get
            Return c.sDefPLExpDep(x)
        End Get
        Set(ByVal value As String)
            c.sDefPLExpDep(x) = value
        End Set
    End Property
    Property sDefSLIncDep(x As Integer) As String Implements IMTANAM.sDefSLIncDep
        Get
            Return c.sDefSLIncDep(x)
        End Get
        Set(ByVal value As String)
            c.sDefSLIncDep(x) = value
        End Set
    End Property
    ''' <summary>
    ''' sMarketCode is the first part of key 6, ahead of sSLCode.
    ''' </summary>
    Property sMarketCode() As String Implements IMTANAM.sMarketCode
        Get
            Return c.sMarketCode
        End Get
        Set(ByVal value As String)
            c.sMarketCode = value
        End Set
    End Property
    ''' <summary>
    ''' Year and Period are passed to c as given, so the valid combinations are whatever c's
    ''' sales table accepts. cCost and cPurch follow the same rule.
    ''' </summary>
    Property cSales(Year As elvaLixYear, Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cSales
        Get
            Return c.cSales(Year, Period)
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            c.cSales(Year, Period) = value
        End Set
    End Property
    Property cCost(Year As elvaLixYear, Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cCost
        Get
            Return c.cCost(Year, Period)
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            c.cCost(Year, Period) = value
        End Set
    End Property
    Property cPurch(Year As elvaLixYear, Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cPurch
        Get
            Return c.cPurch(Year, Period)
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            c.cPurch(Year, Period) = value
        End Set
    End Property
    Property cSLYtdSales() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cSLYtdSales
        Get
            Return c.cSLYtdSales
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            c.cSLYtdSales = value
        End Set
    End Property
    Property cSLYtdCost() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cSLYtdCost
        Get
            Return c.cSLYtdCost
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            c.cSLYtdCost = value
        End Set
    End Property
    Property cPLYtdPurch() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cPLYtdPurch
        Get
            Return c.cPLYtdPurch
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            c.cPLYtdPurch = value
        End Set
    End Property
    Property sLastUsedCurrency() As String Implements IMTANAM.sLastUsedCurrency
        Get
            Return c.sLastUsedCurrency
        End Get
        Set(ByVal value As String)
            c.sLastUsedCurrency = value
        End Set
    End Property
    Property sLastProtxTrxId() As String Implements IMTANAM.sLastProtxTrxId
        Get
            Return c.sLastProtxTrxId
        End Get
        Set(ByVal value As String)
            c.sLastProtxTrxId = value
        End Set
    End Property
    Property sLastProtxTrxCardNo() As String Implements IMTANAM.sLastProtxTrxCardNo
        Get
            Return c.sLastProtxTrxCardNo
        End Get
        Set(ByVal value As String)
            c.sLastProtxTrxCardNo = value
        End Set
    End Property
    Property sBACSBIC() As String Implements IMTANAM.sBACSBIC
        Get
            Return c.sBACSBIC
        End Get
        Set(ByVal value As String)
            c.sBACSBIC = value
        End Set
    End Property
    Property sBACSIBAN() As String Implements IMTANAM.sBACSIBAN
        Get
            Return c.sBACSIBAN
        End Get
        Set(ByVal value As String)
            c.sBACSIBAN = value
        End Set
    End Property
    Property sAgedDebtFollowUpReqd() As String Implements IMTANAM.sAgedDebtFollowUpReqd
        Get
            Return c.sAgedDebtFollowUpReqd
        End Get
        Set(ByVal value As String)
            c.sAgedDebtFollowUpReqd = value
        End Set
    End Property
    Property sAgedDebtFollowUpType() As String Implements IMTANAM.sAgedDebtFollowUpType
        Get
            Return c.sAgedDebtFollowUpType
        End Get
        Set(ByVal value As String)
            c.sAgedDebtFollowUpType = value
        End Set
    End Property
    Property sAgedDebtFollowUpRef() As String Implements IMTANAM.sAgedDebtFollowUpRef
        Get
            Return c.sAgedDebtFollowUpRef
        End Get
        Set(ByVal value As String)
            c.sAgedDebtFollowUpRef = value
        End Set
    End Property
    Property dAgedDebtFollowUpDate() As Integer Implements IMTANAM.dAgedDebtFollowUpDate
        Get
            Return c.dAgedDebtFollowUpDate
        End Get
        Set(ByVal value As Integer)
            c.dAgedDebtFollowUpDate = value
        End Set
    End Property
    Property sAgedDebtDoNotContact() As String Implements IMTANAM.sAgedDebtDoNotContact
        Get
            Return c.sAgedDebtDoNotContact
        End Get
        Set(ByVal value As String)
            c.sAgedDebtDoNotContact = value
        End Set
    End Property
    Property sInactiveSL() As String Implements IMTANAM.sInactiveSL
        Get
            Return c.sInactiveSL
        End Get
        Set(ByVal value As String)
            c.sInactiveSL = value
        End Set
    End Property
    Property sInactivePL() As String Implements IMTANAM.sInactivePL
        Get
            Return c.sInactivePL
        End Get
        Set(ByVal value As String)
            c.sInactivePL = value
        End Set
    End Property
    Property sChargeODueInterest() As String Implements IMTANAM.sChargeODueInterest
        Get
            Return c.sChargeODueInterest
        End Get
        Set(ByVal value As String)
            c.sChargeODueInterest = value
        End Set
    End Property
    Property iCreditTerms() As Short Implements IMTANAM.iCreditTerms
        Get
            Return c.iCreditTerms
        End Get
        Set(ByVal value As Short)
            c.iCreditTerms = value
        End Set
    End Property
    Property sSLDefaultDelCode() As String Implements IMTANAM.sSLDefaultDelCode
        Get
            Return c.sSLDefaultDelCode
        End Get
        Set(ByVal value As String)
            c.sSLDefaultDelCode = value
        End Set
    End Property
    Property sSuppRefForUs() As String Implements IMTANAM.sSuppRefForUs
        Get
            Return c.sSuppRefForUs
        End Get
        Set(ByVal value As String)
            c.sSuppRefForUs = value
        End Set
    End Property
    Property iSLDefPmtMethod() As Short Implements IMTANAM.iSLDefPmtMethod
        Get
            Return c.iSLDefPmtMethod
        End Get
        Set(ByVal value As Short)
            c.iSLDefPmtMethod = value
        End Set
    End Property
    Property iPLDefPmtMethod() As Short Implements IMTANAM.iPLDefPmtMethod
        Get
            Return c.iPLDefPmtMethod
        End Get
        Set(ByVal value As Short)
            c.iPLDefPmtMethod = value
        End Set
    End Property
    Property sSLMobileNo(x As Integer) As String Implements IMTANAM.sSLMobileNo
        Get
            Return c.sSLMobileNo(x)
        End Get
        Set(ByVal value As String)
            c.sSLMobileNo(x) = value
        End Set
    End Property
    Property sPLMobileNo(x As Integer) As String Implements IMTANAM.sPLMobileNo
        Get
            Return c.sPLMobileNo(x)
        End Get
        Set(ByVal value As String)
            c.sPLMobileNo(x) = value
        End Set
    End Property
    Property sSLSkypeName(x As Integer) As String Implements IMTANAM.sSLSkypeName
        Get
            Return c.sSLSkypeName(x)
        End Get
        Set(ByVal value As String)
            c.sSLSkypeName(x) = value
        End Set
    End Property
    Property sPLSkypeName(x As Integer) As String Implements IMTANAM.sPLSkypeName
        Get
            Return c.sPLSkypeName(x)
        End Get
        Set(ByVal value As String)
            c.sPLSkypeName(x) = value
        End Set
    End Property
    Property sSLTelExt(x As Integer) As String Implements IMTANAM.sSLTelExt
        Get
            Return c.sSLTelExt(x)
        End Get
        Set(ByVal value As String)
            c.sSLTelExt(x) = value
        End Set
    End Property
    Property sPLTelExt(x As Integer) As String Implements IMTANAM.sPLTelExt
        Get
            Return c.sPLTelExt(x)
        End Get
        Set(ByVal value As String)
            c.sPLTelExt(x) = value
        End Set
    End Property
    Property dtLastUpdated() As Double Implements IMTANAM.dtLastUpdated
        Get
            Return c.dtLastUpdated
        End Get
        Set(ByVal value As Double)
            c.dtLastUpdated = value
        End Set
    End Property
    ''' <summary>
    ''' lUniqueID is the value behind key 9, the only key searched with an Integer.
    ''' </summary>
    Property lUniqueID() As Integer Implements IMTANAM.lUniqueID
        Get
            Return c.lUniqueID
        End Get
        Set(ByVal value As Integer)
            c.lUniqueID = value
        End Set
    End Property

    ''' <summary>
    ''' t does all table access, and c holds the current record. c is Friend so that
    ''' InsertFromSimilarTable can read the c of another instance.
    ''' </summary>
    Private t As cBtrApi
    Friend c As cMTANAM
    ''' <summary>
    ''' c is taken from t at construction, so the properties are usable before any find. Any
    ''' exception from creating cBtrApi or from GetDataClass reaches the caller, and no instance
    ''' is returned.
    ''' </summary>
    Public Sub New()
        Try
            t = New cBtrApi
            c = t.GetDataClass
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the record length t reports equals c.DataLen. For example, 1024
    ''' against 1000 gives False, which means c's layout and the table's records differ in size.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTANAM.RecordLengthIsValid
        RecordLengthIsValid = (t.Length = c.DataLen)
    End Function
    Public Function GetLastError() As Integer Implements IMTANAM.GetLastError
        GetLastError = t.GetLastError
    End Function

    ''' <summary>
    ''' The copy is built by its own constructor, so it has its own t and c and is not opened
    ''' here. Call Open on it before any search, find or write. The record data comes from this
    ''' instance's c.Data.
    ''' </summary>
    Public Function Clone() As IMTANAM Implements IMTANAM.Clone
        Dim returnVal As New MTANAM()
        returnVal.c.Data.Clone(c.Data)

        Return returnVal
    End Function

    ''' <summary>
    ''' CRC is taken from c, the current data class, not from t.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTANAM.CRC
        CRC = c.CRC
    End Function
    Public ReadOnly Property TableName As String Implements IMTANAM.TableName
        Get
            TableName = t.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTANAM.Count
        Get
            Count = t.Count
        End Get
    End Property
    Public ReadOnly Property Length As Integer Implements IMTANAM.Length
        Get
            Length = t.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTANAM.ReIndex
        ReIndex = t.ReIndex
    End Function
    ''' <summary>
    ''' FileName, OpenMode and TrxID are passed to t as given. The defaults are a normal open
    ''' with no transaction.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrCoreDLL.btrOpen = btrCoreDLL.btrOpen.Normal, Optional ByVal TrxID As btrCoreDLL.eTrxIDs = btrCoreDLL.eTrxIDs.eTrxNone) As Boolean Implements IMTANAM.Open
        t.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTANAM.Close
        Close = t.Close
    End Function

    ''' <summary>
    ''' SearchByKey0 and SearchBySLCode make the same call. If the key number for sSLCode ever
    ''' changes, both must change together. Each numbered and named pair below follows this
    ''' rule.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sSLCode As String) Implements IMTANAM.SearchByKey0
        ' None of the search methods touch c, so the properties still show the previous record
        ' until one of the Find methods runs.
        t.SearchByKey0(sSLCode)
    End Sub
    Public Sub SearchBySLCode(ByVal sSLCode As String) Implements IMTANAM.SearchBySLCode
        t.SearchByKey0(sSLCode)
    End Sub
    Public Sub PopulateKey0() Implements IMTANAM.PopulateKey0
        t.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal sPLCode As String) Implements IMTANAM.SearchByKey1
        t.SearchByKey1(sPLCode)
    End Sub
    Public Sub SearchByPLCode(ByVal sPLCode As String) Implements IMTANAM.SearchByPLCode
        t.SearchByKey1(sPLCode)
    End Sub
    Public Sub PopulateKey1() Implements IMTANAM.PopulateKey1
        t.PopulateKey1()
    End Sub
    Public Sub SearchByKey2(ByVal sSLPostCode As String) Implements IMTANAM.SearchByKey2
        t.SearchByKey2(sSLPostCode)
    End Sub
    Public Sub SearchBySLPostCode(ByVal sSLPostCode As String) Implements IMTANAM.SearchBySLPostCode
        t.SearchByKey2(sSLPostCode)
    End Sub
    Public Sub PopulateKey2() Implements IMTANAM.PopulateKey2
        t.PopulateKey2()
    End Sub
    Public Sub SearchByKey3(ByVal sPLPostCode As String) Implements IMTANAM.SearchByKey3
        t.SearchByKey3(sPLPostCode)
    End Sub
    Public Sub SearchByPLPostCode(ByVal sPLPostCode As String) Implements IMTANAM.SearchByPLPostCode
        t.SearchByKey3(sPLPostCode)
    End Sub
    Public Sub PopulateKey3() Implements IMTANAM.PopulateKey3
        t.PopulateKey3()
    End Sub
    ''' <summary>
    ''' Argument order follows the key: category first, then code. Swapping them searches with
    ''' the wrong values in each part.
    ''' </summary>
    Public Sub SearchByKey4(ByVal sSLCat As String, ByVal sSLCode As String) Implements IMTANAM.SearchByKey4
        t.SearchByKey4(sSLCat, sSLCode)
    End Sub
    Public Sub SearchBySLCatSLCode(ByVal sSLCat As String, ByVal sSLCode As String) Implements IMTANAM.SearchBySLCatSLCode
        t.SearchByKey4(sSLCat, sSLCode)
    End Sub
    Public Sub PopulateKey4() Implements IMTANAM.PopulateKey4
        t.PopulateKey4()
    End Sub
    ''' <summary>
    ''' The salesperson comes first and the sales code second, matching key 5.
    ''' </summary>
    Public Sub SearchByKey5(ByVal sSalesPerson As String, ByVal sSLCode As String) Implements IMTANAM.SearchByKey5
        t.SearchByKey5(sSalesPerson, sSLCode)
    End Sub
    Public Sub SearchBySalesPersonSLCode(ByVal sSalesPerson As String, ByVal sSLCode As String) Implements IMTANAM.SearchBySalesPersonSLCode
        t.SearchByKey5(sSalesPerson, sSLCode)
    End Sub
    Public Sub PopulateKey5() Implements IMTANAM.PopulateKey5
        t.PopulateKey5()
    End Sub
    ''' <summary>
    ''' The market code comes first and the sales code second, matching key 6.
    ''' </summary>
    Public Sub SearchByKey6(ByVal sMarketCode As String, ByVal sSLCode As String) Implements IMTANAM.SearchByKey6
        t.SearchByKey6(sMarketCode, sSLCode)
    End Sub
    Public Sub SearchByMarketCodeSLCode(ByVal sMarketCode As String, ByVal sSLCode As String) Implements IMTANAM.SearchByMarketCodeSLCode
        t.SearchByKey6(sMarketCode, sSLCode)
    End Sub
    Public Sub PopulateKey6() Implements IMTANAM.PopulateKey6
        t.PopulateKey6()
    End Sub
    ''' <summary>
    ''' The purchase category comes first and the purchase code second, matching key 7.
    ''' </summary>
    Public Sub SearchByKey7(ByVal sPLCat As String, ByVal sPLCode As String) Implements IMTANAM.SearchByKey7
        t.SearchByKey7(sPLCat, sPLCode)
    End Sub
    Public Sub SearchByPLCatPLCode(ByVal sPLCat As String, ByVal sPLCode As String) Implements IMTANAM.SearchByPLCatPLCode
        t.SearchByKey7(sPLCat, sPLCode)
    End Sub
    Public Sub PopulateKey7() Implements IMTANAM.PopulateKey7
        t.PopulateKey7()
    End Sub
    Public Sub SearchByKey8(ByVal sName As String) Implements IMTANAM.SearchByKey8
        t.SearchByKey8(sName)
    End Sub
    Public Sub SearchByName(ByVal sName As String) Implements IMTANAM.SearchByName
        t.SearchByKey8(sName)
    End Sub
    Public Sub PopulateKey8() Implements IMTANAM.PopulateKey8
        t.PopulateKey8()
    End Sub
    ''' <summary>
    ''' This is the only search taking an Integer, because key 9 is built on lUniqueID.
    ''' </summary>
    Public Sub SearchByKey9(ByVal lUniqueID As Integer) Implements IMTANAM.SearchByKey9
        t.SearchByKey9(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTANAM.SearchByUniqueID
        t.SearchByKey9(lUniqueID)
    End Sub
    Public Sub PopulateKey9() Implements IMTANAM.PopulateKey9
        t.PopulateKey9()
    End Sub
    ''' <summary>
    ''' c is replaced with t's data class after the move whether the find returned True or
    ''' False. Property values set before a find are therefore not carried into c afterwards, so
    ''' set fields only after positioning. Code that holds its own reference to c should fetch
    ''' it again.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrCoreDLL.btrLock = btrCoreDLL.btrLock.None) As Boolean Implements IMTANAM.FindLessOrEqual
        ' LockType defaults to None, so the record is read without a lock unless the caller
        ' asks for one. The same default applies to every Find method below.
        FindLessOrEqual = t.FindLessOrEqual(LockType)
        c = t.GetDataClass
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrCoreDLL.btrLock = btrCoreDLL.btrLock.None) As Boolean Implements IMTANAM.FindLessThan
        FindLessThan = t.FindLessThan(LockType)
        c = t.GetDataClass
    End Function
    ''' <summary>
    ''' Like every Find method, this reloads c after the call so the properties reflect t's
    ''' position.
    ''' </summary>
    Public Function FindLast(Optional ByVal LockType As btrCoreDLL.btrLock = btrCoreDLL.btrLock.None) As Boolean Implements IMTANAM.FindLast
        FindLast = t.FindLast(LockType)
        c = t.GetDataClass
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrCoreDLL.btrLock = btrCoreDLL.btrLock.None) As Boolean Implements IMTANAM.FindPrevious
        FindPrevious = t.FindPrevious(LockType)
        c = t.GetDataClass
    End Function
    Public Function FindExact(Optional ByVal LockType As btrCoreDLL.btrLock = btrCoreDLL.btrLock.None) As Boolean Implements IMTANAM.FindExact
        FindExact = t.FindExact(LockType)
        c = t.GetDataClass
    End Function
    Public Function FindNext(Optional ByVal LockType As btrCoreDLL.btrLock = btrCoreDLL.btrLock.None) As Boolean Implements IMTANAM.FindNext
        FindNext = t.FindNext(LockType)
        c = t.GetDataClass
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrCoreDLL.btrLock = btrCoreDLL.btrLock.None) As Boolean Implements IMTANAM.FindFirst
        FindFirst = t.FindFirst(LockType)
        c = t.GetDataClass
    End Function
    ''' <summary>
    ''' The result is returned as t gives it. c is refreshed even when no record was found.
    ''' </summary>
    Public Function FindNearest(Optional ByVal LockType As btrCoreDLL.btrLock = btrCoreDLL.btrLock.None) As Boolean Implements IMTANAM.FindNearest
        FindNearest = t.FindNearest(LockType)
        c = t.GetDataClass
    End Function

    ''' <summary>
    ''' Unlike Insert and the Find methods, Update does not reload c afterwards. c keeps
    ''' whatever object it held before the call.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTANAM.Update
        Update = t.Update
    End Function
    Public Function Insert() As Boolean Implements IMTANAM.Insert
        ' Insert goes through the same path as copying from another instance, with this
        ' instance as the source. Its own values therefore go through Table.c.Clone as well.
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' Table may have been built against an older field layout. That is why c is reloaded from
    ''' t after the insert instead of keeping the object that was sent.
    ''' </summary>
    Public Function InsertFromSimilarTable(Table As MTANAM) As Boolean Implements IMTANAM.InsertFromSimilarTable
        ' t is given what Table.c.Clone returns, not Table.c itself. The data class t holds
        ' for the insert is therefore not the source instance's c object.
        t.SetDataClass(Table.c.Clone)
        ' The result of t.Insert is returned unchanged, but c is reloaded below whether or not
        ' the insert succeeded. GetLastError gives t's last status when this returns False.
        InsertFromSimilarTable = t.Insert

        'We need to get back the data inserted however we have to take into consderation that the
        'data to add could be from a class declared with an old field layout so we need to make sure
        'that we only copy back what is in this objects datalayout and not the data layout that 'we just
        'sent, otherwise data of the wrong format will be returned and thus throw a cast error :o)
        c = t.GetDataClass
    End Function

    ''' <summary>
    ''' Zap is passed straight to t. c is not reloaded here, so the properties keep showing the
    ''' record held before the call.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTANAM.Zap
        Zap = t.Zap
    End Function

End Class
