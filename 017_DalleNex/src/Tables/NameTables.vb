Option Strict Off
Option Explicit On

''' <summary>
''' Engine of the MTANAM table (customers and suppliers), whose record is the data class.
''' </summary>
Public Class cBtrApi
    Inherits NumberedKeysTable(Of cMTANAM)

    Public Sub New()
        ' Ten keys in this order; sSLCode and sPLCode are separate keys, as are their post codes,
        ' while the category, salesperson and market keys pair their field with sSLCode or
        ' sPLCode, and lUniqueID comes last.
        MyBase.New("MTANAM", "sSLCode", "sPLCode", "sSLPostCode", "sPLPostCode", "sSLCat,sSLCode", "sSalesPerson,sSLCode", "sMarketCode,sSLCode", "sPLCat,sPLCode", "sName", "lUniqueID")
    End Sub

    ''' <summary>
    ''' Hands back Buf itself; nothing is read here, so it shows what Buf holds at the call.
    ''' </summary>
    Public ReadOnly Property GetDataClass() As cMTANAM
        Get
            Return Buf
        End Get
    End Property

    ''' <summary>
    ''' No check on record; Nothing is stored as given, and the engine's next write takes whatever
    ''' Buf holds then.
    ''' </summary>
    Public Sub SetDataClass(ByVal record As cMTANAM)
        ' Only hands the record over; nothing is written until Insert or Update.
        Buf = record
    End Sub

End Class

''' <summary>
''' Record of the MTANAM table; Data is the record itself, and Clone with a record copies it in.
''' </summary>
Public Class cMTANAM
    Inherits BtrieveRecord

    Public Property sSLCode As String
    Public Property sPLCode As String
    Public Property sName As String
    ''' <summary>
    ''' Each String(20) array has 21 slots, indices 0 to 20, created afresh for every new cMTANAM;
    ''' all the SL and PL contact arrays share this size, so one index is in range across
    ''' sSLContact, sSLTel, sSLEMail and the rest.
    ''' </summary>
    Public Property sAddr As String() = New String(20) {}
    Public Property sSLPostCode As String
    Public Property sPLPostCode As String
    Public Property sCountry As String
    Public Property sWebSite As String
    Public Property sSLContact As String() = New String(20) {}
    Public Property sSLSalute As String() = New String(20) {}
    Public Property sSLTel As String() = New String(20) {}
    Public Property sOldSLTelExt As String() = New String(20) {}
    Public Property sSLFax As String() = New String(20) {}
    Public Property sSLSaluteFlag As String() = New String(20) {}
    Public Property sSLEMail As String() = New String(20) {}
    Public Property sPLContact As String() = New String(20) {}
    Public Property sPLSalute As String() = New String(20) {}
    Public Property sPLTel As String() = New String(20) {}
    Public Property sOldPLTelExt As String() = New String(20) {}
    Public Property sPLFax As String() = New String(20) {}
    Public Property sPLSaluteFlag As String() = New String(20) {}
    Public Property sPLEMail As String() = New String(20) {}
    Public Property dStDate As Integer
    Public Property sPayVAT As String
    Public Property sGetStmt As String
    Public Property sCustType As String
    Public Property sDynamicDiscount As String
    Public Property sSalesPerson As String
    Public Property sSendMail As String
    Public Property cSLCrLimit As Decimal
    Public Property dSLOldInvDate As Integer
    Public Property cSLOldInvAmt As Decimal
    Public Property dSLOldBatDate As Integer
    Public Property cSLSOrdAmt As Decimal
    Public Property dSLLastSale As Integer
    Public Property dSLLastPmt As Integer
    Public Property lSLAvgPmtDays As Integer
    Public Property lSLAvgPmtCalcd As Integer
    Public Property sngSLLUDiscPerc As Single
    Public Property sngSLStdDiscPerc As Single
    Public Property iSLLUDiscDays As Short
    Public Property iSLStdDiscDays As Short
    Public Property cPLCrLimit As Decimal
    Public Property dPLOldInvDate As Integer
    Public Property cPLOldInvAmt As Decimal
    Public Property dPLOldBatDate As Integer
    Public Property cPLPOrdAmt As Decimal
    Public Property dPLLastPurch As Integer
    Public Property dPLLastPmt As Integer
    Public Property lPLAvgPmtCalcd As Integer
    Public Property lPLAvgPmtDays As Integer
    Public Property sngPLLUDiscPerc As Single
    Public Property sngPLStdDiscPerc As Single
    Public Property iPLLUDiscDays As Short
    Public Property iPLStdDiscDays As Short
    Public Property dStopDate As Integer
    Public Property sStopWho As String
    Public Property sOnStop As String
    Public Property iStopDays As Short
    Public Property sUseEPmt As String
    Public Property sBACSRef As String
    Public Property sBACSBeneficiary As String
    Public Property sBACSBankName As String
    Public Property sBACSSortCode As String
    Public Property sBACSBankAcct As String
    Public Property sBACSBuildSoc As String
    Public Property sCCNum As String
    Public Property iCCIssMth As Short
    Public Property iCCIssYear As Short
    Public Property iCCExpMth As Short
    Public Property iCCExpYear As Short
    Public Property iCCIssueNo As Short
    Public Property sCCType As String
    Public Property sCCName As String
    Public Property sCCCName As String
    Public Property sCCAddr As String() = New String(20) {}
    Public Property sCCPostCode As String
    Public Property sCCCountry As String
    Public Property sDUNSNumber As String
    Public Property iPLDefLeadTime As Short
    Public Property iSLDefDaysToPay As Short
    Public Property iPLDefDaysToPay As Short
    Public Property lSLVarNoteId As Integer
    Public Property lPLVarNoteId As Integer
    Public Property sSepaIbanGenerated As String
    Public Property sFlag As String() = New String(20) {}
    Public Property sSLIsCashOnlyAcct As String
    Public Property sPLIsCashOnlyAcct As String
    Public Property sIsVATRegd As String
    Public Property sIsCIS As String
    Public Property sSLAvgPmtDaysReset As String
    Public Property sPLAvgPmtDaysReset As String
    Public Property sEECCntryCode As String
    Public Property sVATNum As String
    Public Property sSLCat As String
    Public Property sPLCat As String
    ''' <summary>
    ''' Integer arrays of 21 entries, the same size as sDefPLExpDep and sDefSLIncDep, so one index
    ''' is in range for all four.
    ''' </summary>
    Public Property lDefPLExpAcc As Integer() = New Integer(20) {}
    Public Property lDefSLIncAcc As Integer() = New Integer(20) {}
    Public Property sDefPLExpDep As String() = New String(20) {}
    Public Property sDefSLIncDep As String() = New String(20) {}
    Public Property sMarketCode As String
    ''' <summary>
    ''' Each Decimal(4, 14) array is 5 by 15, 75 entries, zeroed on creation; cSales, cCost and
    ''' cPurch share this shape.
    ''' </summary>
    Public Property cSales As Decimal(,) = New Decimal(4, 14) {}
    Public Property cCost As Decimal(,) = New Decimal(4, 14) {}
    Public Property cPurch As Decimal(,) = New Decimal(4, 14) {}
    Public Property cSLYtdSales As Decimal
    Public Property cSLYtdCost As Decimal
    Public Property cPLYtdPurch As Decimal
    Public Property sLastUsedCurrency As String
    Public Property sLastProtxTrxId As String
    Public Property sLastProtxTrxCardNo As String
    Public Property sBACSBIC As String
    Public Property sBACSIBAN As String
    Public Property sAgedDebtFollowUpReqd As String
    Public Property sAgedDebtFollowUpType As String
    Public Property sAgedDebtFollowUpRef As String
    Public Property dAgedDebtFollowUpDate As Integer
    Public Property sAgedDebtDoNotContact As String
    Public Property sInactiveSL As String
    Public Property sInactivePL As String
    Public Property sChargeODueInterest As String
    Public Property iCreditTerms As Short
    Public Property sSLDefaultDelCode As String
    Public Property sSuppRefForUs As String
    Public Property iSLDefPmtMethod As Short
    Public Property iPLDefPmtMethod As Short
    Public Property sSLMobileNo As String() = New String(20) {}
    Public Property sPLMobileNo As String() = New String(20) {}
    Public Property sSLSkypeName As String() = New String(20) {}
    Public Property sPLSkypeName As String() = New String(20) {}
    Public Property sSLTelExt As String() = New String(20) {}
    Public Property sPLTelExt As String() = New String(20) {}
    ''' <summary>
    ''' Double, unlike the Integer d-prefixed date fields above; with Option Strict Off, assigning
    ''' it to an Integer field compiles and silently rounds away the fraction.
    ''' </summary>
    Public Property dtLastUpdated As Double
    ''' <summary>
    ''' lUniqueID is the last key of cBtrApi, named there as text, so renaming it must be matched in
    ''' that key string.
    ''' </summary>
    Public Property lUniqueID As Integer

    ''' <summary>
    ''' Me typed as cMTANAM, so Data.sName and sName reach the same property.
    ''' </summary>
    Public ReadOnly Property Data() As cMTANAM
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' RecordLength unchanged, the same value the other record bases give as Length or
    ''' GetFieldsLen.
    ''' </summary>
    Public ReadOnly Property DataLen() As Integer
        Get
            Return RecordLength
        End Get
    End Property

    ''' <summary>
    ''' Copies from source into this record in place and returns nothing; Overloads keeps the
    ''' parameterless BtrieveRecord Clone callable, so x.Clone() reaches the base Clone while
    ''' x.Clone(y) fills x from y.
    ''' </summary>
    Public Overloads Sub Clone(ByVal source As BtrieveRecord)
        CopyFrom(source)
    End Sub

End Class
