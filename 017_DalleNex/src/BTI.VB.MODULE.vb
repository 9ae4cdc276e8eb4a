' Reads and writes one table of account records through the IMTANAM interface. It pairs a cBtrApi
' engine, which opens the table, positions on records and writes them, with a cMTANAM data class,
' which holds the current record. Every field property reads or writes dataClass directly, so
' field access makes no table call and changes only the record in memory. The Search and Populate
' methods forward to engine without touching dataClass. Each Find method moves engine and then
' replaces dataClass with engine's data class, which is how a located record shows through the
' properties. Insert and InsertFromSimilarTable give engine a clone of a source data class and
' then reload dataClass, while Update, Zap, ReIndex, Open and Close leave dataClass as it was, so
' the shown flow is construct, Open, search, find, read or set fields, Update or Insert, then
' Close.
Imports System.Runtime.InteropServices

''' <summary>
''' Every account field below reads and writes straight through to dataClass, the data class that engine
''' hands out. Nothing is stored on this class itself, so whatever dataClass points to at the moment is
''' what the properties show.
''' </summary>
Public Class MTANAM
    Implements DalleNex.IMTANAM

    ''' <summary>
    ''' The value read here comes from whatever record dataClass holds at the moment. Assigning it
    ''' changes only that record in memory and makes no table call; the table is written only
    ''' through Update or Insert. SearchByKey0 and SearchBySLCode take a parameter with this same
    ''' name, and so does the second parameter of SearchByKey4, SearchByKey5 and SearchByKey6.
    ''' </summary>
    Property sSLCode() As String Implements IMTANAM.sSLCode
        Get
            Return dataClass.sSLCode
        End Get
        Set(ByVal value As String)
            dataClass.sSLCode = value
        End Set
    End Property
    ''' <summary>
    ''' SearchByKey1 and SearchByPLCode take a parameter with this name, and so does the second
    ''' parameter of SearchByKey7. Setting the property does not move engine. To locate a record by
    ''' this value, pass it to one of those search methods and then call a Find.
    ''' </summary>
    Property sPLCode() As String Implements IMTANAM.sPLCode
        Get
            Return dataClass.sPLCode
        End Get
        Set(ByVal value As String)
            dataClass.sPLCode = value
        End Set
    End Property
    ''' <summary>
    ''' SearchByKey8 and SearchByName take a parameter with this name. Before any Find, the value is
    ''' read from the data class fetched in the constructor, so it reflects that object and not a
    ''' record located in the table.
    ''' </summary>
    Property sName() As String Implements IMTANAM.sName
        Get
            Return dataClass.sName
        End Get
        Set(ByVal value As String)
            dataClass.sName = value
        End Set
    End Property
    ''' <summary>
    ''' The index is passed to dataClass unchanged and is not checked here, so the valid range for x is
    ''' whatever dataClass's address array allows. The same holds for every other property that takes x.
    ''' </summary>
    Property sAddr(x As Integer) As String Implements IMTANAM.sAddr
        Get
            Return dataClass.sAddr(x)
        End Get
        Set(ByVal value As String)
            dataClass.sAddr(x) = value
        End Set
    End Property
    ''' <summary>
    ''' SearchByKey2 and SearchBySLPostCode take a parameter with this name, and sPLPostCode pairs
    ''' the same way with SearchByKey3 and SearchByPLPostCode. The two post codes are separate
    ''' dataClass members, so changing one leaves the other as it was in this class.
    ''' </summary>
    Property sSLPostCode() As String Implements IMTANAM.sSLPostCode
        Get
            Return dataClass.sSLPostCode
        End Get
        Set(ByVal value As String)
            dataClass.sSLPostCode = value
        End Set
    End Property
    Property sPLPostCode() As String Implements IMTANAM.sPLPostCode
        Get
            Return dataClass.sPLPostCode
        End Get
        Set(ByVal value As String)
            dataClass.sPLPostCode = value
        End Set
    End Property
    ''' <summary>
    ''' sCountry and sCCCountry map to different dataClass members, as do sAddr and sCCAddr and the
    ''' two post code properties. Filling in one set does not fill in the other anywhere in this
    ''' class.
    ''' </summary>
    Property sCountry() As String Implements IMTANAM.sCountry
        Get
            Return dataClass.sCountry
        End Get
        Set(ByVal value As String)
            dataClass.sCountry = value
        End Set
    End Property
    Property sWebSite() As String Implements IMTANAM.sWebSite
        Get
            Return dataClass.sWebSite
        End Get
        Set(ByVal value As String)
            dataClass.sWebSite = value
        End Set
    End Property
    ''' <summary>
    ''' Each indexed sSL property forwards x to its own dataClass member. Nothing here ties index 1
    ''' of sSLContact to index 1 of sSLTel or sSLEMail, so any pairing between those arrays lives in
    ''' dataClass or in the caller.
    ''' </summary>
    Property sSLContact(x As Integer) As String Implements IMTANAM.sSLContact
        Get
            Return dataClass.sSLContact(x)
        End Get
        Set(ByVal value As String)
            dataClass.sSLContact(x) = value
        End Set
    End Property
    Property sSLSalute(x As Integer) As String Implements IMTANAM.sSLSalute
        Get
            Return dataClass.sSLSalute(x)
        End Get
        Set(ByVal value As String)
            dataClass.sSLSalute(x) = value
        End Set
    End Property
    Property sSLTel(x As Integer) As String Implements IMTANAM.sSLTel
        Get
            Return dataClass.sSLTel(x)
        End Get
        Set(ByVal value As String)
            dataClass.sSLTel(x) = value
        End Set
    End Property
    ''' <summary>
    ''' sOldSLTelExt and sSLTelExt are forwarded to two distinct dataClass members. This class
    ''' copies nothing between them, so writing one leaves the other unchanged.
    ''' </summary>
    Property sOldSLTelExt(x As Integer) As String Implements IMTANAM.sOldSLTelExt
        Get
            Return dataClass.sOldSLTelExt(x)
        End Get
        Set(ByVal value As String)
            dataClass.sOldSLTelExt(x) = value
        End Set
    End Property
    Property sSLFax(x As Integer) As String Implements IMTANAM.sSLFax
        Get
            Return dataClass.sSLFax(x)
        End Get
        Set(ByVal value As String)
            dataClass.sSLFax(x) = value
        End Set
    End Property
    Property sSLSaluteFlag(x As Integer) As String Implements IMTANAM.sSLSaluteFlag
        Get
            Return dataClass.sSLSaluteFlag(x)
        End Get
        Set(ByVal value As String)
            dataClass.sSLSaluteFlag(x) = value
        End Set
    End Property
    ''' <summary>
    ''' No format check is made on the string. It reaches dataClass exactly as given, empty or not.
    ''' </summary>
    Property sSLEMail(x As Integer) As String Implements IMTANAM.sSLEMail
        Get
            Return dataClass.sSLEMail(x)
        End Get
        Set(ByVal value As String)
            dataClass.sSLEMail(x) = value
        End Set
    End Property
    ''' <summary>
    ''' The indexed sPL properties mirror the sSL ones member for member. Each forwards x to its own
    ''' array in dataClass, and the two sets share no state in this class.
    ''' </summary>
    Property sPLContact(x As Integer) As String Implements IMTANAM.sPLContact
        Get
            Return dataClass.sPLContact(x)
        End Get
        Set(ByVal value As String)
            dataClass.sPLContact(x) = value
        End Set
    End Property
    Property sPLSalute(x As Integer) As String Implements IMTANAM.sPLSalute
        Get
            Return dataClass.sPLSalute(x)
        End Get
        Set(ByVal value As String)
            dataClass.sPLSalute(x) = value
        End Set
    End Property
    Property sPLTel(x As Integer) As String Implements IMTANAM.sPLTel
        Get
            Return dataClass.sPLTel(x)
        End Get
        Set(ByVal value As String)
            dataClass.sPLTel(x) = value
        End Set
    End Property
    ''' <summary>
    ''' As on the sSL side, sOldPLTelExt and sPLTelExt are separate members, and writing one does
    ''' not change the other here.
    ''' </summary>
    Property sOldPLTelExt(x As Integer) As String Implements IMTANAM.sOldPLTelExt
        Get
            Return dataClass.sOldPLTelExt(x)
        End Get
        Set(ByVal value As String)
            dataClass.sOldPLTelExt(x) = value
        End Set
    End Property
    Property sPLFax(x As Integer) As String Implements IMTANAM.sPLFax
        Get
            Return dataClass.sPLFax(x)
        End Get
        Set(ByVal value As String)
            dataClass.sPLFax(x) = value
        End Set
    End Property
    Property sPLSaluteFlag(x As Integer) As String Implements IMTANAM.sPLSaluteFlag
        Get
            Return dataClass.sPLSaluteFlag(x)
        End Get
        Set(ByVal value As String)
            dataClass.sPLSaluteFlag(x) = value
        End Set
    End Property
    Property sPLEMail(x As Integer) As String Implements IMTANAM.sPLEMail
        Get
            Return dataClass.sPLEMail(x)
        End Get
        Set(ByVal value As String)
            dataClass.sPLEMail(x) = value
        End Set
    End Property
    ''' <summary>
    ''' The date is held as an Integer and this class does no date conversion, so callers must pass
    ''' whatever integer form dataClass and the table use. The other Integer properties whose names
    ''' start with d behave the same way.
    ''' </summary>
    Property dStDate() As Integer Implements IMTANAM.dStDate
        Get
            Return dataClass.dStDate
        End Get
        Set(ByVal value As Integer)
            dataClass.dStDate = value
        End Set
    End Property
    ''' <summary>
    ''' Flag-like fields such as this one are typed String and forwarded with no length or value
    ''' check. Any string the caller supplies reaches dataClass unchanged.
    ''' </summary>
    Property sPayVAT() As String Implements IMTANAM.sPayVAT
        Get
            Return dataClass.sPayVAT
        End Get
        Set(ByVal value As String)
            dataClass.sPayVAT = value
        End Set
    End Property
    Property sGetStmt() As String Implements IMTANAM.sGetStmt
        Get
            Return dataClass.sGetStmt
        End Get
        Set(ByVal value As String)
            dataClass.sGetStmt = value
        End Set
    End Property
    Property sCustType() As String Implements IMTANAM.sCustType
        Get
            Return dataClass.sCustType
        End Get
        Set(ByVal value As String)
            dataClass.sCustType = value
        End Set
    End Property
    Property sDynamicDiscount() As String Implements IMTANAM.sDynamicDiscount
        Get
            Return dataClass.sDynamicDiscount
        End Get
        Set(ByVal value As String)
            dataClass.sDynamicDiscount = value
        End Set
    End Property
    Property sSalesPerson() As String Implements IMTANAM.sSalesPerson
        Get
            Return dataClass.sSalesPerson
        End Get
        Set(ByVal value As String)
            dataClass.sSalesPerson = value
        End Set
    End Property
    Property sSendMail() As String Implements IMTANAM.sSendMail
        Get
            Return dataClass.sSendMail
        End Get
        Set(ByVal value As String)
            dataClass.sSendMail = value
        End Set
    End Property
    ''' <summary>
    ''' MarshalAs(UnmanagedType.Currency) on the return value and on the setter's value makes COM
    ''' callers see this Decimal as an OLE Currency, a 64-bit integer scaled by 10,000. For example,
    ''' 2500.75 crosses as 25007500. A value must fit that type's range of about plus or minus 922
    ''' trillion to be marshaled. Managed callers receive the Decimal as it is.
    ''' </summary>
    Property cSLCrLimit() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cSLCrLimit
        Get
            Return dataClass.cSLCrLimit
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            dataClass.cSLCrLimit = value
        End Set
    End Property
    Property dSLOldInvDate() As Integer Implements IMTANAM.dSLOldInvDate
        Get
            Return dataClass.dSLOldInvDate
        End Get
        Set(ByVal value As Integer)
            dataClass.dSLOldInvDate = value
        End Set
    End Property
    ''' <summary>
    ''' Marshaled as Currency in the same way. That type keeps four decimal places, so a value such
    ''' as 1.23456 cannot cross it exactly.
    ''' </summary>
    Property cSLOldInvAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cSLOldInvAmt
        Get
            Return dataClass.cSLOldInvAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            dataClass.cSLOldInvAmt = value
        End Set
    End Property
    Property dSLOldBatDate() As Integer Implements IMTANAM.dSLOldBatDate
        Get
            Return dataClass.dSLOldBatDate
        End Get
        Set(ByVal value As Integer)
            dataClass.dSLOldBatDate = value
        End Set
    End Property
    Property cSLSOrdAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cSLSOrdAmt
        Get
            Return dataClass.cSLSOrdAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            dataClass.cSLSOrdAmt = value
        End Set
    End Property
    Property dSLLastSale() As Integer Implements IMTANAM.dSLLastSale
        Get
            Return dataClass.dSLLastSale
        End Get
        Set(ByVal value As Integer)
            dataClass.dSLLastSale = value
        End Set
    End Property
    Property dSLLastPmt() As Integer Implements IMTANAM.dSLLastPmt
        Get
            Return dataClass.dSLLastPmt
        End Get
        Set(ByVal value As Integer)
            dataClass.dSLLastPmt = value
        End Set
    End Property
    ''' <summary>
    ''' lSLAvgPmtDays and lSLAvgPmtCalcd are both plain Integers. Nothing in this class computes one
    ''' from the other, so any link between them comes from the code that sets them.
    ''' </summary>
    Property lSLAvgPmtDays() As Integer Implements IMTANAM.lSLAvgPmtDays
        Get
            Return dataClass.lSLAvgPmtDays
        End Get
        Set(ByVal value As Integer)
            dataClass.lSLAvgPmtDays = value
        End Set
    End Property
    Property lSLAvgPmtCalcd() As Integer Implements IMTANAM.lSLAvgPmtCalcd
        Get
            Return dataClass.lSLAvgPmtCalcd
        End Get
        Set(ByVal value As Integer)
            dataClass.lSLAvgPmtCalcd = value
        End Set
    End Property
    ''' <summary>
    ''' Single has about seven significant digits and stores binary fractions. 2.5 is held exactly,
    ''' but 0.1 is held as roughly 0.100000001, so compare these percentages with a tolerance rather
    ''' than with equality.
    ''' </summary>
    Property sngSLLUDiscPerc() As Single Implements IMTANAM.sngSLLUDiscPerc
        Get
            Return dataClass.sngSLLUDiscPerc
        End Get
        Set(ByVal value As Single)
            dataClass.sngSLLUDiscPerc = value
        End Set
    End Property
    Property sngSLStdDiscPerc() As Single Implements IMTANAM.sngSLStdDiscPerc
        Get
            Return dataClass.sngSLStdDiscPerc
        End Get
        Set(ByVal value As Single)
            dataClass.sngSLStdDiscPerc = value
        End Set
    End Property
    ''' <summary>
    ''' Short limits this value to -32,768 through 32,767. A caller that converts a larger Integer
    ''' with CShort gets an OverflowException before the setter runs. Every Short property in this
    ''' class shares that range.
    ''' </summary>
    Property iSLLUDiscDays() As Short Implements IMTANAM.iSLLUDiscDays
        Get
            Return dataClass.iSLLUDiscDays
        End Get
        Set(ByVal value As Short)
            dataClass.iSLLUDiscDays = value
        End Set
    End Property
    Property iSLStdDiscDays() As Short Implements IMTANAM.iSLStdDiscDays
        Get
            Return dataClass.iSLStdDiscDays
        End Get
        Set(ByVal value As Short)
            dataClass.iSLStdDiscDays = value
        End Set
    End Property
    ''' <summary>
    ''' Currency marshaling works as for cSLCrLimit. The cPL amounts are separate dataClass members
    ''' from their cSL counterparts, so writing one side does not affect the other.
    ''' </summary>
    Property cPLCrLimit() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cPLCrLimit
        Get
            Return dataClass.cPLCrLimit
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            dataClass.cPLCrLimit = value
        End Set
    End Property
    Property dPLOldInvDate() As Integer Implements IMTANAM.dPLOldInvDate
        Get
            Return dataClass.dPLOldInvDate
        End Get
        Set(ByVal value As Integer)
            dataClass.dPLOldInvDate = value
        End Set
    End Property
    Property cPLOldInvAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cPLOldInvAmt
        Get
            Return dataClass.cPLOldInvAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            dataClass.cPLOldInvAmt = value
        End Set
    End Property
    Property dPLOldBatDate() As Integer Implements IMTANAM.dPLOldBatDate
        Get
            Return dataClass.dPLOldBatDate
        End Get
        Set(ByVal value As Integer)
            dataClass.dPLOldBatDate = value
        End Set
    End Property
    Property cPLPOrdAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cPLPOrdAmt
        Get
            Return dataClass.cPLPOrdAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            dataClass.cPLPOrdAmt = value
        End Set
    End Property
    Property dPLLastPurch() As Integer Implements IMTANAM.dPLLastPurch
        Get
            Return dataClass.dPLLastPurch
        End Get
        Set(ByVal value As Integer)
            dataClass.dPLLastPurch = value
        End Set
    End Property
    Property dPLLastPmt() As Integer Implements IMTANAM.dPLLastPmt
        Get
            Return dataClass.dPLLastPmt
        End Get
        Set(ByVal value As Integer)
            dataClass.dPLLastPmt = value
        End Set
    End Property
    Property lPLAvgPmtCalcd() As Integer Implements IMTANAM.lPLAvgPmtCalcd
        Get
            Return dataClass.lPLAvgPmtCalcd
        End Get
        Set(ByVal value As Integer)
            dataClass.lPLAvgPmtCalcd = value
        End Set
    End Property
    Property lPLAvgPmtDays() As Integer Implements IMTANAM.lPLAvgPmtDays
        Get
            Return dataClass.lPLAvgPmtDays
        End Get
        Set(ByVal value As Integer)
            dataClass.lPLAvgPmtDays = value
        End Set
    End Property
    ''' <summary>
    ''' Single precision applies here as it does to sngSLLUDiscPerc. Each percentage is stored
    ''' independently of the matching days value.
    ''' </summary>
    Property sngPLLUDiscPerc() As Single Implements IMTANAM.sngPLLUDiscPerc
        Get
            Return dataClass.sngPLLUDiscPerc
        End Get
        Set(ByVal value As Single)
            dataClass.sngPLLUDiscPerc = value
        End Set
    End Property
    Property sngPLStdDiscPerc() As Single Implements IMTANAM.sngPLStdDiscPerc
        Get
            Return dataClass.sngPLStdDiscPerc
        End Get
        Set(ByVal value As Single)
            dataClass.sngPLStdDiscPerc = value
        End Set
    End Property
    Property iPLLUDiscDays() As Short Implements IMTANAM.iPLLUDiscDays
        Get
            Return dataClass.iPLLUDiscDays
        End Get
        Set(ByVal value As Short)
            dataClass.iPLLUDiscDays = value
        End Set
    End Property
    Property iPLStdDiscDays() As Short Implements IMTANAM.iPLStdDiscDays
        Get
            Return dataClass.iPLStdDiscDays
        End Get
        Set(ByVal value As Short)
            dataClass.iPLStdDiscDays = value
        End Set
    End Property
    ''' <summary>
    ''' dStopDate, sStopWho, sOnStop and iStopDays are four independent pass-throughs. Setting
    ''' sOnStop does not fill in the date, the who or the days; each must be assigned on its own.
    ''' </summary>
    Property dStopDate() As Integer Implements IMTANAM.dStopDate
        Get
            Return dataClass.dStopDate
        End Get
        Set(ByVal value As Integer)
            dataClass.dStopDate = value
        End Set
    End Property
    Property sStopWho() As String Implements IMTANAM.sStopWho
        Get
            Return dataClass.sStopWho
        End Get
        Set(ByVal value As String)
            dataClass.sStopWho = value
        End Set
    End Property
    Property sOnStop() As String Implements IMTANAM.sOnStop
        Get
            Return dataClass.sOnStop
        End Get
        Set(ByVal value As String)
            dataClass.sOnStop = value
        End Set
    End Property
    Property iStopDays() As Short Implements IMTANAM.iStopDays
        Get
            Return dataClass.iStopDays
        End Get
        Set(ByVal value As Short)
            dataClass.iStopDays = value
        End Set
    End Property
    Property sUseEPmt() As String Implements IMTANAM.sUseEPmt
        Get
            Return dataClass.sUseEPmt
        End Get
        Set(ByVal value As String)
            dataClass.sUseEPmt = value
        End Set
    End Property
    ''' <summary>
    ''' The sBACS fields are plain strings with no format check. An sBACSSortCode or sBACSBankAcct
    ''' value is stored exactly as given, spacing and punctuation included.
    ''' </summary>
    Property sBACSRef() As String Implements IMTANAM.sBACSRef
        Get
            Return dataClass.sBACSRef
        End Get
        Set(ByVal value As String)
            dataClass.sBACSRef = value
        End Set
    End Property
    Property sBACSBeneficiary() As String Implements IMTANAM.sBACSBeneficiary
        Get
            Return dataClass.sBACSBeneficiary
        End Get
        Set(ByVal value As String)
            dataClass.sBACSBeneficiary = value
        End Set
    End Property
    Property sBACSBankName() As String Implements IMTANAM.sBACSBankName
        Get
            Return dataClass.sBACSBankName
        End Get
        Set(ByVal value As String)
            dataClass.sBACSBankName = value
        End Set
    End Property
    Property sBACSSortCode() As String Implements IMTANAM.sBACSSortCode
        Get
            Return dataClass.sBACSSortCode
        End Get
        Set(ByVal value As String)
            dataClass.sBACSSortCode = value
        End Set
    End Property
    Property sBACSBankAcct() As String Implements IMTANAM.sBACSBankAcct
        Get
            Return dataClass.sBACSBankAcct
        End Get
        Set(ByVal value As String)
            dataClass.sBACSBankAcct = value
        End Set
    End Property
    Property sBACSBuildSoc() As String Implements IMTANAM.sBACSBuildSoc
        Get
            Return dataClass.sBACSBuildSoc
        End Get
        Set(ByVal value As String)
            dataClass.sBACSBuildSoc = value
        End Set
    End Property
    ''' <summary>
    ''' Forwarded as a String with no format or check-digit test applied in this class.
    ''' </summary>
    Property sCCNum() As String Implements IMTANAM.sCCNum
        Get
            Return dataClass.sCCNum
        End Get
        Set(ByVal value As String)
            dataClass.sCCNum = value
        End Set
    End Property
    ''' <summary>
    ''' Month and year parts are separate Short values with no range check. For example, 13 passed
    ''' as a month is accepted here and forwarded to dataClass as it is.
    ''' </summary>
    Property iCCIssMth() As Short Implements IMTANAM.iCCIssMth
        Get
            Return dataClass.iCCIssMth
        End Get
        Set(ByVal value As Short)
            dataClass.iCCIssMth = value
        End Set
    End Property
    Property iCCIssYear() As Short Implements IMTANAM.iCCIssYear
        Get
            Return dataClass.iCCIssYear
        End Get
        Set(ByVal value As Short)
            dataClass.iCCIssYear = value
        End Set
    End Property
    Property iCCExpMth() As Short Implements IMTANAM.iCCExpMth
        Get
            Return dataClass.iCCExpMth
        End Get
        Set(ByVal value As Short)
            dataClass.iCCExpMth = value
        End Set
    End Property
    Property iCCExpYear() As Short Implements IMTANAM.iCCExpYear
        Get
            Return dataClass.iCCExpYear
        End Get
        Set(ByVal value As Short)
            dataClass.iCCExpYear = value
        End Set
    End Property
    Property iCCIssueNo() As Short Implements IMTANAM.iCCIssueNo
        Get
            Return dataClass.iCCIssueNo
        End Get
        Set(ByVal value As Short)
            dataClass.iCCIssueNo = value
        End Set
    End Property
    Property sCCType() As String Implements IMTANAM.sCCType
        Get
            Return dataClass.sCCType
        End Get
        Set(ByVal value As String)
            dataClass.sCCType = value
        End Set
    End Property
    Property sCCName() As String Implements IMTANAM.sCCName
        Get
            Return dataClass.sCCName
        End Get
        Set(ByVal value As String)
            dataClass.sCCName = value
        End Set
    End Property
    Property sCCCName() As String Implements IMTANAM.sCCCName
        Get
            Return dataClass.sCCCName
        End Get
        Set(ByVal value As String)
            dataClass.sCCCName = value
        End Set
    End Property
    Property sCCAddr(x As Integer) As String Implements IMTANAM.sCCAddr
        Get
            Return dataClass.sCCAddr(x)
        End Get
        Set(ByVal value As String)
            dataClass.sCCAddr(x) = value
        End Set
    End Property
    Property sCCPostCode() As String Implements IMTANAM.sCCPostCode
        Get
            Return dataClass.sCCPostCode
        End Get
        Set(ByVal value As String)
            dataClass.sCCPostCode = value
        End Set
    End Property
    Property sCCCountry() As String Implements IMTANAM.sCCCountry
        Get
            Return dataClass.sCCCountry
        End Get
        Set(ByVal value As String)
            dataClass.sCCCountry = value
        End Set
    End Property
    Property sDUNSNumber() As String Implements IMTANAM.sDUNSNumber
        Get
            Return dataClass.sDUNSNumber
        End Get
        Set(ByVal value As String)
            dataClass.sDUNSNumber = value
        End Set
    End Property
    Property iPLDefLeadTime() As Short Implements IMTANAM.iPLDefLeadTime
        Get
            Return dataClass.iPLDefLeadTime
        End Get
        Set(ByVal value As Short)
            dataClass.iPLDefLeadTime = value
        End Set
    End Property
    ''' <summary>
    ''' The default days for each side are separate Shorts. A value such as 30 set on
    ''' iSLDefDaysToPay is not copied to iPLDefDaysToPay.
    ''' </summary>
    Property iSLDefDaysToPay() As Short Implements IMTANAM.iSLDefDaysToPay
        Get
            Return dataClass.iSLDefDaysToPay
        End Get
        Set(ByVal value As Short)
            dataClass.iSLDefDaysToPay = value
        End Set
    End Property
    Property iPLDefDaysToPay() As Short Implements IMTANAM.iPLDefDaysToPay
        Get
            Return dataClass.iPLDefDaysToPay
        End Get
        Set(ByVal value As Short)
            dataClass.iPLDefDaysToPay = value
        End Set
    End Property
    Property lSLVarNoteId() As Integer Implements IMTANAM.lSLVarNoteId
        Get
            Return dataClass.lSLVarNoteId
        End Get
        Set(ByVal value As Integer)
            dataClass.lSLVarNoteId = value
        End Set
    End Property
    Property lPLVarNoteId() As Integer Implements IMTANAM.lPLVarNoteId
        Get
            Return dataClass.lPLVarNoteId
        End Get
        Set(ByVal value As Integer)
            dataClass.lPLVarNoteId = value
        End Set
    End Property
    Property sSepaIbanGenerated() As String Implements IMTANAM.sSepaIbanGenerated
        Get
            Return dataClass.sSepaIbanGenerated
        End Get
        Set(ByVal value As String)
            dataClass.sSepaIbanGenerated = value
        End Set
    End Property
    Property sFlag(x As Integer) As String Implements IMTANAM.sFlag
        Get
            Return dataClass.sFlag(x)
        End Get
        Set(ByVal value As String)
            dataClass.sFlag(x) = value
        End Set
    End Property
    Property sSLIsCashOnlyAcct() As String Implements IMTANAM.sSLIsCashOnlyAcct
        Get
            Return dataClass.sSLIsCashOnlyAcct
        End Get
        Set(ByVal value As String)
            dataClass.sSLIsCashOnlyAcct = value
        End Set
    End Property
    Property sPLIsCashOnlyAcct() As String Implements IMTANAM.sPLIsCashOnlyAcct
        Get
            Return dataClass.sPLIsCashOnlyAcct
        End Get
        Set(ByVal value As String)
            dataClass.sPLIsCashOnlyAcct = value
        End Set
    End Property
    ''' <summary>
    ''' sIsVATRegd and sVATNum are not linked in this class. Clearing the flag does not clear
    ''' sVATNum, and a number can be stored while the flag is unset.
    ''' </summary>
    Property sIsVATRegd() As String Implements IMTANAM.sIsVATRegd
        Get
            Return dataClass.sIsVATRegd
        End Get
        Set(ByVal value As String)
            dataClass.sIsVATRegd = value
        End Set
    End Property
    Property sIsCIS() As String Implements IMTANAM.sIsCIS
        Get
            Return dataClass.sIsCIS
        End Get
        Set(ByVal value As String)
            dataClass.sIsCIS = value
        End Set
    End Property
    ''' <summary>
    ''' This is a stored String, not a trigger. Setting it runs no recalculation of lSLAvgPmtDays
    ''' here.
    ''' </summary>
    Property sSLAvgPmtDaysReset() As String Implements IMTANAM.sSLAvgPmtDaysReset
        Get
            Return dataClass.sSLAvgPmtDaysReset
        End Get
        Set(ByVal value As String)
            dataClass.sSLAvgPmtDaysReset = value
        End Set
    End Property
    Property sPLAvgPmtDaysReset() As String Implements IMTANAM.sPLAvgPmtDaysReset
        Get
            Return dataClass.sPLAvgPmtDaysReset
        End Get
        Set(ByVal value As String)
            dataClass.sPLAvgPmtDaysReset = value
        End Set
    End Property
    Property sEECCntryCode() As String Implements IMTANAM.sEECCntryCode
        Get
            Return dataClass.sEECCntryCode
        End Get
        Set(ByVal value As String)
            dataClass.sEECCntryCode = value
        End Set
    End Property
    Property sVATNum() As String Implements IMTANAM.sVATNum
        Get
            Return dataClass.sVATNum
        End Get
        Set(ByVal value As String)
            dataClass.sVATNum = value
        End Set
    End Property
    Property sSLCat() As String Implements IMTANAM.sSLCat
        Get
            Return dataClass.sSLCat
        End Get
        Set(ByVal value As String)
            dataClass.sSLCat = value
        End Set
    End Property
    Property sPLCat() As String Implements IMTANAM.sPLCat
        Get
            Return dataClass.sPLCat
        End Get
        Set(ByVal value As String)
            dataClass.sPLCat = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike most indexed properties, this one holds Integer values. lDefPLExpAcc and sDefPLExpDep
    ''' index separate dataClass members, so using the same x for an Acc entry and its Dep entry is
    ''' the caller's choice and is not enforced here.
    ''' </summary>
    Property lDefPLExpAcc(x As Integer) As Integer Implements IMTANAM.lDefPLExpAcc
        Get
            Return dataClass.lDefPLExpAcc(x)
        End Get
        Set(ByVal value As Integer)
            dataClass.lDefPLExpAcc(x) = value
        End Set
    End Property
    Property lDefSLIncAcc(x As Integer) As Integer Implements IMTANAM.lDefSLIncAcc
        Get
            Return dataClass.lDefSLIncAcc(x)
        End Get
        Set(ByVal value As Integer)
            dataClass.lDefSLIncAcc(x) = value
        End Set
    End Property
    Property sDefPLExpDep(x As Integer) As String Implements IMTANAM.sDefPLExpDep
        Get
            Return dataClass.sDefPLExpDep(x)
        End Get
        Set(ByVal value As String)
            dataClass.sDefPLExpDep(x) = value
        End Set
    End Property
    Property sDefSLIncDep(x As Integer) As String Implements IMTANAM.sDefSLIncDep
        Get
            Return dataClass.sDefSLIncDep(x)
        End Get
        Set(ByVal value As String)
            dataClass.sDefSLIncDep(x) = value
        End Set
    End Property
    ''' <summary>
    ''' SearchByKey6 and SearchByMarketCodeSLCode take a first parameter with this name, with
    ''' sSLCode as the second.
    ''' </summary>
    Property sMarketCode() As String Implements IMTANAM.sMarketCode
        Get
            Return dataClass.sMarketCode
        End Get
        Set(ByVal value As String)
            dataClass.sMarketCode = value
        End Set
    End Property
    ''' <summary>
    ''' Year and Period are passed to dataClass as given, so the valid combinations are whatever dataClass's
    ''' sales table accepts. cCost and cPurch follow the same rule.
    ''' </summary>
    Property cSales(Year As elvaLixYear, Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cSales
        Get
            Return dataClass.cSales(Year, Period)
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            ' Setting one period's value changes no other period. This class does not recompute
            ' cSLYtdSales from the period values, nor the period values from it.
            dataClass.cSales(Year, Period) = value
        End Set
    End Property
    Property cCost(Year As elvaLixYear, Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cCost
        Get
            Return dataClass.cCost(Year, Period)
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            dataClass.cCost(Year, Period) = value
        End Set
    End Property
    Property cPurch(Year As elvaLixYear, Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cPurch
        Get
            Return dataClass.cPurch(Year, Period)
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            dataClass.cPurch(Year, Period) = value
        End Set
    End Property
    Property cSLYtdSales() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cSLYtdSales
        Get
            Return dataClass.cSLYtdSales
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            dataClass.cSLYtdSales = value
        End Set
    End Property
    Property cSLYtdCost() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cSLYtdCost
        Get
            Return dataClass.cSLYtdCost
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            dataClass.cSLYtdCost = value
        End Set
    End Property
    ''' <summary>
    ''' This total is likewise not derived from cPurch anywhere in this class.
    ''' </summary>
    Property cPLYtdPurch() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTANAM.cPLYtdPurch
        Get
            Return dataClass.cPLYtdPurch
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            dataClass.cPLYtdPurch = value
        End Set
    End Property
    Property sLastUsedCurrency() As String Implements IMTANAM.sLastUsedCurrency
        Get
            Return dataClass.sLastUsedCurrency
        End Get
        Set(ByVal value As String)
            dataClass.sLastUsedCurrency = value
        End Set
    End Property
    ''' <summary>
    ''' sLastProtxTrxId and sLastProtxTrxCardNo are separate strings. Updating one does not clear or
    ''' change the other.
    ''' </summary>
    Property sLastProtxTrxId() As String Implements IMTANAM.sLastProtxTrxId
        Get
            Return dataClass.sLastProtxTrxId
        End Get
        Set(ByVal value As String)
            dataClass.sLastProtxTrxId = value
        End Set
    End Property
    Property sLastProtxTrxCardNo() As String Implements IMTANAM.sLastProtxTrxCardNo
        Get
            Return dataClass.sLastProtxTrxCardNo
        End Get
        Set(ByVal value As String)
            dataClass.sLastProtxTrxCardNo = value
        End Set
    End Property
    Property sBACSBIC() As String Implements IMTANAM.sBACSBIC
        Get
            Return dataClass.sBACSBIC
        End Get
        Set(ByVal value As String)
            dataClass.sBACSBIC = value
        End Set
    End Property
    Property sBACSIBAN() As String Implements IMTANAM.sBACSIBAN
        Get
            Return dataClass.sBACSIBAN
        End Get
        Set(ByVal value As String)
            dataClass.sBACSIBAN = value
        End Set
    End Property
    ''' <summary>
    ''' The sAgedDebt and dAgedDebt properties are independent pass-throughs. Nothing here clears
    ''' the follow-up date, type or reference when sAgedDebtFollowUpReqd changes.
    ''' </summary>
    Property sAgedDebtFollowUpReqd() As String Implements IMTANAM.sAgedDebtFollowUpReqd
        Get
            Return dataClass.sAgedDebtFollowUpReqd
        End Get
        Set(ByVal value As String)
            dataClass.sAgedDebtFollowUpReqd = value
        End Set
    End Property
    Property sAgedDebtFollowUpType() As String Implements IMTANAM.sAgedDebtFollowUpType
        Get
            Return dataClass.sAgedDebtFollowUpType
        End Get
        Set(ByVal value As String)
            dataClass.sAgedDebtFollowUpType = value
        End Set
    End Property
    Property sAgedDebtFollowUpRef() As String Implements IMTANAM.sAgedDebtFollowUpRef
        Get
            Return dataClass.sAgedDebtFollowUpRef
        End Get
        Set(ByVal value As String)
            dataClass.sAgedDebtFollowUpRef = value
        End Set
    End Property
    Property dAgedDebtFollowUpDate() As Integer Implements IMTANAM.dAgedDebtFollowUpDate
        Get
            Return dataClass.dAgedDebtFollowUpDate
        End Get
        Set(ByVal value As Integer)
            dataClass.dAgedDebtFollowUpDate = value
        End Set
    End Property
    Property sAgedDebtDoNotContact() As String Implements IMTANAM.sAgedDebtDoNotContact
        Get
            Return dataClass.sAgedDebtDoNotContact
        End Get
        Set(ByVal value As String)
            dataClass.sAgedDebtDoNotContact = value
        End Set
    End Property
    ''' <summary>
    ''' sInactiveSL and sInactivePL are stored strings only. This class adds no filter on them to
    ''' its Search or Find calls.
    ''' </summary>
    Property sInactiveSL() As String Implements IMTANAM.sInactiveSL
        Get
            Return dataClass.sInactiveSL
        End Get
        Set(ByVal value As String)
            dataClass.sInactiveSL = value
        End Set
    End Property
    Property sInactivePL() As String Implements IMTANAM.sInactivePL
        Get
            Return dataClass.sInactivePL
        End Get
        Set(ByVal value As String)
            dataClass.sInactivePL = value
        End Set
    End Property
    Property sChargeODueInterest() As String Implements IMTANAM.sChargeODueInterest
        Get
            Return dataClass.sChargeODueInterest
        End Get
        Set(ByVal value As String)
            dataClass.sChargeODueInterest = value
        End Set
    End Property
    Property iCreditTerms() As Short Implements IMTANAM.iCreditTerms
        Get
            Return dataClass.iCreditTerms
        End Get
        Set(ByVal value As Short)
            dataClass.iCreditTerms = value
        End Set
    End Property
    Property sSLDefaultDelCode() As String Implements IMTANAM.sSLDefaultDelCode
        Get
            Return dataClass.sSLDefaultDelCode
        End Get
        Set(ByVal value As String)
            dataClass.sSLDefaultDelCode = value
        End Set
    End Property
    Property sSuppRefForUs() As String Implements IMTANAM.sSuppRefForUs
        Get
            Return dataClass.sSuppRefForUs
        End Get
        Set(ByVal value As String)
            dataClass.sSuppRefForUs = value
        End Set
    End Property
    Property iSLDefPmtMethod() As Short Implements IMTANAM.iSLDefPmtMethod
        Get
            Return dataClass.iSLDefPmtMethod
        End Get
        Set(ByVal value As Short)
            dataClass.iSLDefPmtMethod = value
        End Set
    End Property
    Property iPLDefPmtMethod() As Short Implements IMTANAM.iPLDefPmtMethod
        Get
            Return dataClass.iPLDefPmtMethod
        End Get
        Set(ByVal value As Short)
            dataClass.iPLDefPmtMethod = value
        End Set
    End Property
    Property sSLMobileNo(x As Integer) As String Implements IMTANAM.sSLMobileNo
        Get
            Return dataClass.sSLMobileNo(x)
        End Get
        Set(ByVal value As String)
            dataClass.sSLMobileNo(x) = value
        End Set
    End Property
    Property sPLMobileNo(x As Integer) As String Implements IMTANAM.sPLMobileNo
        Get
            Return dataClass.sPLMobileNo(x)
        End Get
        Set(ByVal value As String)
            dataClass.sPLMobileNo(x) = value
        End Set
    End Property
    Property sSLSkypeName(x As Integer) As String Implements IMTANAM.sSLSkypeName
        Get
            Return dataClass.sSLSkypeName(x)
        End Get
        Set(ByVal value As String)
            dataClass.sSLSkypeName(x) = value
        End Set
    End Property
    Property sPLSkypeName(x As Integer) As String Implements IMTANAM.sPLSkypeName
        Get
            Return dataClass.sPLSkypeName(x)
        End Get
        Set(ByVal value As String)
            dataClass.sPLSkypeName(x) = value
        End Set
    End Property
    Property sSLTelExt(x As Integer) As String Implements IMTANAM.sSLTelExt
        Get
            Return dataClass.sSLTelExt(x)
        End Get
        Set(ByVal value As String)
            dataClass.sSLTelExt(x) = value
        End Set
    End Property
    Property sPLTelExt(x As Integer) As String Implements IMTANAM.sPLTelExt
        Get
            Return dataClass.sPLTelExt(x)
        End Get
        Set(ByVal value As String)
            dataClass.sPLTelExt(x) = value
        End Set
    End Property
    ''' <summary>
    ''' Held as a Double with no conversion. Nothing in this class sets it during Update or Insert,
    ''' so it changes only when a caller writes it or when it comes back in a data class from
    ''' engine.
    ''' </summary>
    Property dtLastUpdated() As Double Implements IMTANAM.dtLastUpdated
        Get
            Return dataClass.dtLastUpdated
        End Get
        Set(ByVal value As Double)
            dataClass.dtLastUpdated = value
        End Set
    End Property
    ''' <summary>
    ''' SearchByKey9 and SearchByUniqueID take a parameter with this name. Insert does not assign it
    ''' in this class. After Insert, the value read comes from the data class engine returns, so
    ''' anything engine placed there shows up here.
    ''' </summary>
    Property lUniqueID() As Integer Implements IMTANAM.lUniqueID
        Get
            Return dataClass.lUniqueID
        End Get
        Set(ByVal value As Integer)
            dataClass.lUniqueID = value
        End Set
    End Property

    ''' <summary>
    ''' engine does all table access, and dataClass holds the current record. dataClass is Friend so that
    ''' InsertFromSimilarTable can read the dataClass of another instance.
    ''' </summary>
    Private engine As cBtrApi
    Friend dataClass As cMTANAM
    ''' <summary>
    ''' dataClass is taken from engine at construction, so the properties are usable before any find. Any
    ''' exception from creating cBtrApi or from GetDataClass reaches the caller, and no instance
    ''' is returned.
    ''' </summary>
    Public Sub New()
        Try
            ' engine must exist before dataClass, because dataClass is fetched from it; the two
            ' lines cannot swap order.
            engine = New cBtrApi
            ' Every property and method below relies on this assignment having succeeded. No
            ' member checks dataClass or engine for Nothing before use.
            dataClass = engine.GetDataClass
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the record length engine reports equals dataClass.DataLen. For example, 1024
    ''' against 1000 gives False, which means dataClass's layout and the table's records differ in size.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTANAM.RecordLengthIsValid
        RecordLengthIsValid = (engine.Length = dataClass.DataLen)
    End Function
    Public Function GetLastError() As Integer Implements IMTANAM.GetLastError
        ' The value is forwarded unchanged. Read it right after the call whose result is being
        ' checked, before any other method on this instance calls engine again.
        GetLastError = engine.GetLastError
    End Function

    ''' <summary>
    ''' The copy is built by its own constructor, so it has its own engine and dataClass and is not opened
    ''' here. Call Open on it before any search, find or write. The record data comes from this
    ''' instance's dataClass.Data.
    ''' </summary>
    Public Function Clone() As IMTANAM Implements IMTANAM.Clone
        ' Building the copy runs the constructor, so any exception from creating cBtrApi or from
        ' GetDataClass comes out of Clone as well.
        Dim returnVal As New MTANAM()
        ' Only record data is copied into the new dataClass. Nothing here passes on engine's open
        ' table, position or search key, since the copy's engine is newly made.
        returnVal.dataClass.Data.Clone(dataClass.Data)

        ' The copy is returned as IMTANAM. A caller that wants to pass it to
        ' InsertFromSimilarTable, which takes MTANAM and reads the Friend dataClass, must cast it
        ' back.
        Return returnVal
    End Function

    ''' <summary>
    ''' CRC is taken from dataClass, the current data class, not from engine.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTANAM.CRC
        ' dataClass is replaced on each Find and on Insert, so CRC values taken before and after
        ' one of those calls come from different objects.
        CRC = dataClass.CRC
    End Function
    Public ReadOnly Property TableName As String Implements IMTANAM.TableName
        Get
            ' TableName, Count and Length read engine, not dataClass. They do not depend on which
            ' record dataClass holds.
            TableName = engine.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTANAM.Count
        Get
            Count = engine.Count
        End Get
    End Property
    Public ReadOnly Property Length As Integer Implements IMTANAM.Length
        Get
            Length = engine.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTANAM.ReIndex
        ' engine's result is returned as given. dataClass is not reloaded, so the properties keep
        ' the record held before the call.
        ReIndex = engine.ReIndex
    End Function
    ''' <summary>
    ''' FileName, OpenMode and TrxID are passed to engine as given. The defaults are a normal open
    ''' with no transaction.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrCoreDLL.btrOpen = btrCoreDLL.btrOpen.Normal, Optional ByVal TrxID As btrCoreDLL.eTrxIDs = btrCoreDLL.eTrxIDs.eTrxNone) As Boolean Implements IMTANAM.Open
        ' Open does not refresh dataClass. After Open, the properties still show the object
        ' fetched in the constructor until a Find runs.
        Open = engine.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTANAM.Close
        ' Closing does not clear dataClass. The field properties stay readable after Close because
        ' they touch only dataClass.
        Close = engine.Close
    End Function

    ''' <summary>
    ''' SearchByKey0 and SearchBySLCode forward to the same engine call and can be used
    ''' interchangeably. The same holds for each SearchByKeyN method and its named twin, up to Key9.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sSLCode As String) Implements IMTANAM.SearchByKey0
        ' None of the search methods touch dataClass, so the properties still show the previous record
        ' until one of the Find methods runs.
        engine.SearchByKey0(sSLCode)
    End Sub
    Public Sub SearchBySLCode(ByVal sSLCode As String) Implements IMTANAM.SearchBySLCode
        engine.SearchByKey0(sSLCode)
    End Sub
    ''' <summary>
    ''' Takes no argument and forwards to engine's PopulateKey0. Like the searches, it leaves
    ''' dataClass untouched.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTANAM.PopulateKey0
        engine.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal sPLCode As String) Implements IMTANAM.SearchByKey1
        engine.SearchByKey1(sPLCode)
    End Sub
    Public Sub SearchByPLCode(ByVal sPLCode As String) Implements IMTANAM.SearchByPLCode
        engine.SearchByKey1(sPLCode)
    End Sub
    Public Sub PopulateKey1() Implements IMTANAM.PopulateKey1
        engine.PopulateKey1()
    End Sub
    Public Sub SearchByKey2(ByVal sSLPostCode As String) Implements IMTANAM.SearchByKey2
        engine.SearchByKey2(sSLPostCode)
    End Sub
    Public Sub SearchBySLPostCode(ByVal sSLPostCode As String) Implements IMTANAM.SearchBySLPostCode
        engine.SearchByKey2(sSLPostCode)
    End Sub
    Public Sub PopulateKey2() Implements IMTANAM.PopulateKey2
        engine.PopulateKey2()
    End Sub
    Public Sub SearchByKey3(ByVal sPLPostCode As String) Implements IMTANAM.SearchByKey3
        engine.SearchByKey3(sPLPostCode)
    End Sub
    Public Sub SearchByPLPostCode(ByVal sPLPostCode As String) Implements IMTANAM.SearchByPLPostCode
        engine.SearchByKey3(sPLPostCode)
    End Sub
    Public Sub PopulateKey3() Implements IMTANAM.PopulateKey3
        engine.PopulateKey3()
    End Sub
    ''' <summary>
    ''' This is a two-part search. sSLCat comes first and sSLCode second, in the order engine
    ''' receives them, so swapping the arguments would put each value in the wrong position.
    ''' </summary>
    Public Sub SearchByKey4(ByVal sSLCat As String, ByVal sSLCode As String) Implements IMTANAM.SearchByKey4
        engine.SearchByKey4(sSLCat, sSLCode)
    End Sub
    Public Sub SearchBySLCatSLCode(ByVal sSLCat As String, ByVal sSLCode As String) Implements IMTANAM.SearchBySLCatSLCode
        engine.SearchByKey4(sSLCat, sSLCode)
    End Sub
    Public Sub PopulateKey4() Implements IMTANAM.PopulateKey4
        engine.PopulateKey4()
    End Sub
    ''' <summary>
    ''' The arguments are forwarded in this order, sSalesPerson and then sSLCode, with no change.
    ''' </summary>
    Public Sub SearchByKey5(ByVal sSalesPerson As String, ByVal sSLCode As String) Implements IMTANAM.SearchByKey5
        engine.SearchByKey5(sSalesPerson, sSLCode)
    End Sub
    Public Sub SearchBySalesPersonSLCode(ByVal sSalesPerson As String, ByVal sSLCode As String) Implements IMTANAM.SearchBySalesPersonSLCode
        engine.SearchByKey5(sSalesPerson, sSLCode)
    End Sub
    Public Sub PopulateKey5() Implements IMTANAM.PopulateKey5
        engine.PopulateKey5()
    End Sub
    ''' <summary>
    ''' The arguments are forwarded as sMarketCode and then sSLCode.
    ''' </summary>
    Public Sub SearchByKey6(ByVal sMarketCode As String, ByVal sSLCode As String) Implements IMTANAM.SearchByKey6
        engine.SearchByKey6(sMarketCode, sSLCode)
    End Sub
    Public Sub SearchByMarketCodeSLCode(ByVal sMarketCode As String, ByVal sSLCode As String) Implements IMTANAM.SearchByMarketCodeSLCode
        engine.SearchByKey6(sMarketCode, sSLCode)
    End Sub
    Public Sub PopulateKey6() Implements IMTANAM.PopulateKey6
        engine.PopulateKey6()
    End Sub
    ''' <summary>
    ''' sPLCat comes first, then sPLCode. Unlike keys 4 to 6, the second part here is sPLCode rather
    ''' than sSLCode.
    ''' </summary>
    Public Sub SearchByKey7(ByVal sPLCat As String, ByVal sPLCode As String) Implements IMTANAM.SearchByKey7
        engine.SearchByKey7(sPLCat, sPLCode)
    End Sub
    Public Sub SearchByPLCatPLCode(ByVal sPLCat As String, ByVal sPLCode As String) Implements IMTANAM.SearchByPLCatPLCode
        engine.SearchByKey7(sPLCat, sPLCode)
    End Sub
    Public Sub PopulateKey7() Implements IMTANAM.PopulateKey7
        engine.PopulateKey7()
    End Sub
    ''' <summary>
    ''' This is a single-part search on a value named sName.
    ''' </summary>
    Public Sub SearchByKey8(ByVal sName As String) Implements IMTANAM.SearchByKey8
        engine.SearchByKey8(sName)
    End Sub
    Public Sub SearchByName(ByVal sName As String) Implements IMTANAM.SearchByName
        engine.SearchByKey8(sName)
    End Sub
    Public Sub PopulateKey8() Implements IMTANAM.PopulateKey8
        engine.PopulateKey8()
    End Sub
    ''' <summary>
    ''' Key 9 is the only search that takes an Integer; every other SearchBy method takes String
    ''' values.
    ''' </summary>
    Public Sub SearchByKey9(ByVal lUniqueID As Integer) Implements IMTANAM.SearchByKey9
        engine.SearchByKey9(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTANAM.SearchByUniqueID
        engine.SearchByKey9(lUniqueID)
    End Sub
    ''' <summary>
    ''' This is the last of the ten PopulateKeyN methods, numbered 0 to 9. Each is forwarded to
    ''' engine with no arguments.
    ''' </summary>
    Public Sub PopulateKey9() Implements IMTANAM.PopulateKey9
        engine.PopulateKey9()
    End Sub
    ''' <summary>
    ''' dataClass is replaced with engine's data class after the move whether the find returned True or
    ''' False. Property values set before a find are therefore not carried into dataClass afterwards, so
    ''' set fields only after positioning. Code that holds its own reference to dataClass should fetch
    ''' it again.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrCoreDLL.btrLock = btrCoreDLL.btrLock.None) As Boolean Implements IMTANAM.FindLessOrEqual
        ' LockType defaults to btrLock.None and is passed through unchanged. The Boolean result is
        ' stored before dataClass is reloaded on the next line.
        FindLessOrEqual = engine.FindLessOrEqual(LockType)
        ' The reload must follow the engine call. If the two lines were reversed, dataClass would
        ' hold the data class from before the move.
        dataClass = engine.GetDataClass
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrCoreDLL.btrLock = btrCoreDLL.btrLock.None) As Boolean Implements IMTANAM.FindLessThan
        ' These are the same two steps as in FindLessOrEqual: move with the given lock, then
        ' reload.
        FindLessThan = engine.FindLessThan(LockType)
        dataClass = engine.GetDataClass
    End Function
    ''' <summary>
    ''' Like every Find method, this reloads dataClass after the call so the properties reflect engine's
    ''' position.
    ''' </summary>
    Public Function FindLast(Optional ByVal LockType As btrCoreDLL.btrLock = btrCoreDLL.btrLock.None) As Boolean Implements IMTANAM.FindLast
        FindLast = engine.FindLast(LockType)
        dataClass = engine.GetDataClass
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrCoreDLL.btrLock = btrCoreDLL.btrLock.None) As Boolean Implements IMTANAM.FindPrevious
        FindPrevious = engine.FindPrevious(LockType)
        dataClass = engine.GetDataClass
    End Function
    Public Function FindExact(Optional ByVal LockType As btrCoreDLL.btrLock = btrCoreDLL.btrLock.None) As Boolean Implements IMTANAM.FindExact
        FindExact = engine.FindExact(LockType)
        dataClass = engine.GetDataClass
    End Function
    Public Function FindNext(Optional ByVal LockType As btrCoreDLL.btrLock = btrCoreDLL.btrLock.None) As Boolean Implements IMTANAM.FindNext
        ' Because of the reload after each call, a loop of the form Do While FindNext() ... Loop
        ' sees the next record through the properties on every pass.
        FindNext = engine.FindNext(LockType)
        dataClass = engine.GetDataClass
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrCoreDLL.btrLock = btrCoreDLL.btrLock.None) As Boolean Implements IMTANAM.FindFirst
        FindFirst = engine.FindFirst(LockType)
        dataClass = engine.GetDataClass
    End Function
    ''' <summary>
    ''' The result is returned as engine gives it. dataClass is refreshed even when no record was found.
    ''' </summary>
    Public Function FindNearest(Optional ByVal LockType As btrCoreDLL.btrLock = btrCoreDLL.btrLock.None) As Boolean Implements IMTANAM.FindNearest
        FindNearest = engine.FindNearest(LockType)
        dataClass = engine.GetDataClass
    End Function

    ''' <summary>
    ''' Unlike Insert and the Find methods, Update does not reload dataClass afterwards. dataClass keeps
    ''' whatever object it held before the call.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTANAM.Update
        ' Update gives engine no data class, unlike Insert, which calls SetDataClass first. The
        ' result is engine's Boolean, returned unchanged.
        Update = engine.Update
    End Function
    Public Function Insert() As Boolean Implements IMTANAM.Insert
        ' Insert goes through the same path as copying from another instance, with this
        ' instance as the source. Its own values therefore go through Table.dataClass.Clone as well.
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' Table may have been built against an older field layout. That is why dataClass is reloaded from
    ''' engine after the insert instead of keeping the object that was sent.
    ''' </summary>
    Public Function InsertFromSimilarTable(Table As MTANAM) As Boolean Implements IMTANAM.InsertFromSimilarTable
        ' engine is given what Table.dataClass.Clone returns, not Table.dataClass itself. The data class engine holds
        ' for the insert is therefore not the source instance's dataClass object.
        engine.SetDataClass(Table.dataClass.Clone)
        ' The result of engine.Insert is returned unchanged, but dataClass is reloaded below whether or not
        ' the insert succeeded. GetLastError gives engine's last status when this returns False.
        InsertFromSimilarTable = engine.Insert

        'We need to get back the data inserted however we have to take into consderation that the
        'data to add could be from a class declared with an old field layout so we need to make sure
        'that we only copy back what is in this objects datalayout and not the data layout that 'we just
        'sent, otherwise data of the wrong format will be returned and thus throw a cast error :o)
        dataClass = engine.GetDataClass
    End Function

    ''' <summary>
    ''' Zap is passed straight to engine. dataClass is not reloaded here, so the properties keep showing the
    ''' record held before the call.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTANAM.Zap
        ' Count reads engine, so it reflects whatever Zap did to the table. The field properties
        ' read dataClass and do not.
        Zap = engine.Zap
    End Function

End Class
