' Wraps one record-oriented data table, DTASOHD, behind the IMTASOHD interface, and keeps in mCore
' the record object that the table exposes as BaseRecord. The field properties read and write
' mCore directly. Table operations such as Open, the SearchByKey methods, the Find methods,
' Update, Insert and Zap are forwarded to the table. mCore is reassigned from the table's
' BaseRecord in the constructor, after every Find call and after InsertFromSimilarTable, so the
' properties read the record object the table held at the most recent of those calls. Option
' Strict Off permits implicit narrowing conversions and late binding throughout the file.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Every member either forwards to the DTASOHD instance or reads or writes a field of mCore. The
''' class keeps no state beyond those two fields, so any behaviour beyond copying values in and out
''' lives in DTASOHD and TASOHD.
''' </summary>
Public Class MTASOHD
Implements IMTASOHD

    ''' <summary>
    ''' Created once in the constructor and never replaced. Each MTASOHD therefore has its own table
    ''' object, and Open is the only member here that passes a data path to it.
    ''' </summary>
    Private DataTable1_Renamed As DTASOHD
    ''' <summary>
    ''' Friend rather than Private so that Clone and InsertFromSimilarTable can reach the record of
    ''' another MTASOHD instance in the same assembly.
    ''' </summary>
    Friend mCore As TASOHD

    ''' <summary>
    ''' The table is built before mCore is read, because mCore is taken from the table's BaseRecord.
    ''' If either step throws, the exception goes back to the caller and no wrapper is returned.
    ''' </summary>
    Sub New()
        MyBase.New()
        Try
            DataTable1_Renamed = New DTASOHD

            mCore = DataTable1_Renamed.BaseRecord

        Catch Ex As Exception
            ' Rethrows whatever the table constructor or BaseRecord raised, so callers see the
            ' original exception type.
            Throw Ex
        End Try
    End Sub



#Region "Fields"

    ''' <summary>
    ''' Each field property below is a plain pass-through to the field of the same name on mCore,
    ''' with no validation, trimming or range check beyond the implicit conversions Option Strict
    ''' Off allows. Because a Find call reassigns mCore, a value set before a Find is read
    ''' afterwards from whatever record the table then holds.
    ''' </summary>
    Public Property sCCode() As String Implements IMTASOHD.sCCode
        Get
            Return mCore.sCCode
        End Get
        Set(ByVal Value As String)
            mCore.sCCode = Value
        End Set
    End Property



    Public Property sInvoiced() As String Implements IMTASOHD.sInvoiced
        Get
            Return mCore.sInvoiced
        End Get
        Set(ByVal Value As String)
            mCore.sInvoiced = Value
        End Set
    End Property



    Public Property sType() As String Implements IMTASOHD.sType
        Get
            Return mCore.sType
        End Get
        Set(ByVal Value As String)
            mCore.sType = Value
        End Set
    End Property



    ''' <summary>
    ''' lSONum is a key value for SearchByKey1, SearchByKey2, SearchByKey6 and SearchByKey10, so it
    ''' is among the fields the table can search on.
    ''' </summary>
    Public Property lSONum() As Integer Implements IMTASOHD.lSONum
        Get
            Return mCore.lSONum
        End Get
        Set(ByVal Value As Integer)
            mCore.lSONum = Value
        End Set
    End Property


    ''' <summary>
    ''' Held as an Integer, not a Date. The same Integer form is what SearchByKey3 and SearchByKey7
    ''' take as their dSODate argument.
    ''' </summary>
    Public Property dSODate() As Integer Implements IMTASOHD.dSODate
        Get
            Return mCore.dSODate
        End Get
        Set(ByVal Value As Integer)
            mCore.dSODate = Value
        End Set
    End Property


    Public Property lLastInvNum() As Integer Implements IMTASOHD.lLastInvNum
        Get
            Return mCore.lLastInvNum
        End Get
        Set(ByVal Value As Integer)
            mCore.lLastInvNum = Value
        End Set
    End Property



    Public Property dLstInv() As Integer Implements IMTASOHD.dLstInv
        Get
            Return mCore.dLstInv
        End Get
        Set(ByVal Value As Integer)
            mCore.dLstInv = Value
        End Set
    End Property



    Public Property dLstShp() As Integer Implements IMTASOHD.dLstShp
        Get
            Return mCore.dLstShp
        End Get
        Set(ByVal Value As Integer)
            mCore.dLstShp = Value
        End Set
    End Property



    ''' <summary>
    ''' dExpShp is the single value of key 4, so SearchByKey4 takes it in this same Integer form.
    ''' </summary>
    Public Property dExpShp() As Integer Implements IMTASOHD.dExpShp
        Get
            Return mCore.dExpShp
        End Get
        Set(ByVal Value As Integer)
            mCore.dExpShp = Value
        End Set
    End Property



    Public Property sInvName() As String Implements IMTASOHD.sInvName
        Get
            Return mCore.sInvName
        End Get
        Set(ByVal Value As String)
            mCore.sInvName = Value
        End Set
    End Property


    ''' <summary>
    ''' Indexed by x and passed straight to mCore.sInvAddr, so the valid range of x is whatever that
    ''' indexed member accepts. Unlike sShpAddr it has no Implements clause, so it can be reached
    ''' only through an MTASOHD reference and not through IMTASOHD.
    ''' </summary>
    Property sInvAddr(ByVal x As Integer) As String
        Get
            Return mCore.sInvAddr(x)
        End Get
        Set(ByVal Value As String)
            mCore.sInvAddr(x) = Value
        End Set
    End Property


    Public Property sInvPostCode() As String Implements IMTASOHD.sInvPostCode
        Get
            Return mCore.sInvPostCode
        End Get
        Set(ByVal Value As String)
            mCore.sInvPostCode = Value
        End Set
    End Property


    Public Property sInvCountry() As String Implements IMTASOHD.sInvCountry
        Get
            Return mCore.sInvCountry
        End Get
        Set(ByVal Value As String)
            mCore.sInvCountry = Value
        End Set
    End Property



    Public Property sInvContact() As String Implements IMTASOHD.sInvContact
        Get
            Return mCore.sInvContact
        End Get
        Set(ByVal Value As String)
            mCore.sInvContact = Value
        End Set
    End Property


    Public Property sInvEmail() As String Implements IMTASOHD.sInvEmail
        Get
            Return mCore.sInvEmail
        End Get
        Set(ByVal Value As String)
            mCore.sInvEmail = Value
        End Set
    End Property


    Public Property sInvECCode() As String Implements IMTASOHD.sInvECCode
        Get
            Return mCore.sInvECCode
        End Get
        Set(ByVal Value As String)
            mCore.sInvECCode = Value
        End Set
    End Property



    Public Property sShpCode() As String Implements IMTASOHD.sShpCode
        Get
            Return mCore.sShpCode
        End Get
        Set(ByVal Value As String)
            mCore.sShpCode = Value
        End Set
    End Property



    Public Property sShpName() As String Implements IMTASOHD.sShpName
        Get
            Return mCore.sShpName
        End Get
        Set(ByVal Value As String)
            mCore.sShpName = Value
        End Set
    End Property


    ''' <summary>
    ''' Same indexed pass-through as sInvAddr, but mapped to IMTASOHD.sShpAddr, so interface callers
    ''' can reach it.
    ''' </summary>
    Property sShpAddr(ByVal x As Integer) As String Implements IMTASOHD.sShpAddr
        Get
            Return mCore.sShpAddr(x)
        End Get
        Set(ByVal Value As String)
            mCore.sShpAddr(x) = Value
        End Set
    End Property


    Public Property sShpPostCode() As String Implements IMTASOHD.sShpPostCode
        Get
            Return mCore.sShpPostCode
        End Get
        Set(ByVal Value As String)
            mCore.sShpPostCode = Value
        End Set
    End Property



    Public Property sShpCountry() As String Implements IMTASOHD.sShpCountry
        Get
            Return mCore.sShpCountry
        End Get
        Set(ByVal Value As String)
            mCore.sShpCountry = Value
        End Set
    End Property



    Public Property sShpContact() As String Implements IMTASOHD.sShpContact
        Get
            Return mCore.sShpContact
        End Get
        Set(ByVal Value As String)
            mCore.sShpContact = Value
        End Set
    End Property


    Public Property sShpEmail() As String Implements IMTASOHD.sShpEmail
        Get
            Return mCore.sShpEmail
        End Get
        Set(ByVal Value As String)
            mCore.sShpEmail = Value
        End Set
    End Property


    Public Property sShpECCode() As String Implements IMTASOHD.sShpECCode
        Get
            Return mCore.sShpECCode
        End Get
        Set(ByVal Value As String)
            mCore.sShpECCode = Value
        End Set
    End Property



    Public Property sEDITransaction() As String Implements IMTASOHD.sEDITransaction
        Get
            Return mCore.sEDITransaction
        End Get
        Set(ByVal Value As String)
            mCore.sEDITransaction = Value
        End Set
    End Property



    Public Property sPayVAT() As String Implements IMTASOHD.sPayVAT
        Get
            Return mCore.sPayVAT
        End Get
        Set(ByVal Value As String)
            mCore.sPayVAT = Value
        End Set
    End Property


    ''' <summary>
    ''' Short holds only -32768 to 32767. The same limit applies to iDiscDays, iCopies, iISDelMode
    ''' and iCWOBank.
    ''' </summary>
    Public Property iTerms() As Short Implements IMTASOHD.iTerms
        Get
            Return mCore.iTerms
        End Get
        Set(ByVal Value As Short)
            mCore.iTerms = Value
        End Set
    End Property



    Public Property sDesc() As String Implements IMTASOHD.sDesc
        Get
            Return mCore.sDesc
        End Get
        Set(ByVal Value As String)
            mCore.sDesc = Value
        End Set
    End Property



    Public Property sCustOrd() As String Implements IMTASOHD.sCustOrd
        Get
            Return mCore.sCustOrd
        End Get
        Set(ByVal Value As String)
            mCore.sCustOrd = Value
        End Set
    End Property


    Public Property sChgWho() As String Implements IMTASOHD.sChgWho
        Get
            Return mCore.sChgWho
        End Get
        Set(ByVal Value As String)
            mCore.sChgWho = Value
        End Set
    End Property


    Public Property sByteAlign() As String Implements IMTASOHD.sByteAlign
        Get
            Return mCore.sByteAlign
        End Get
        Set(ByVal Value As String)
            mCore.sByteAlign = Value
        End Set
    End Property


    Public Property dChgDate() As Integer Implements IMTASOHD.dChgDate
        Get
            Return mCore.dChgDate
        End Get
        Set(ByVal Value As Integer)
            mCore.dChgDate = Value
        End Set
    End Property


    Public Property lInvNum() As Integer Implements IMTASOHD.lInvNum
        Get
            Return mCore.lInvNum
        End Get
        Set(ByVal Value As Integer)
            mCore.lInvNum = Value
        End Set
    End Property


    ''' <summary>
    ''' Single keeps only about seven significant digits, so a value such as 12.3456789 comes back
    ''' as roughly 12.34568. sngOverallDisc has the same limit.
    ''' </summary>
    Public Property sngDiscPer() As Single Implements IMTASOHD.sngDiscPer
        Get
            Return mCore.sngDiscPer
        End Get
        Set(ByVal Value As Single)
            mCore.sngDiscPer = Value
        End Set
    End Property


    Public Property iDiscDays() As Short Implements IMTASOHD.iDiscDays
        Get
            Return mCore.iDiscDays
        End Get
        Set(ByVal Value As Short)
            mCore.iDiscDays = Value
        End Set
    End Property


    Public Property iCopies() As Short Implements IMTASOHD.iCopies
        Get
            Return mCore.iCopies
        End Get
        Set(ByVal Value As Short)
            mCore.iCopies = Value
        End Set
    End Property


    ''' <summary>
    ''' MarshalAs Currency on both the getter result and the setter value makes COM callers exchange
    ''' this Decimal as an OLE Currency, an 8-byte integer scaled by 10000. Across that boundary
    ''' values carry at most four decimal places and must stay within about plus or minus 922
    ''' trillion. Every Decimal property in this class is declared the same way.
    ''' </summary>
    Public Property cServAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOHD.cServAmt
        Get
            Return mCore.cServAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cServAmt = Value
        End Set
    End Property


    Public Property sPrintOrder() As String Implements IMTASOHD.sPrintOrder
        Get
            Return mCore.sPrintOrder
        End Get
        Set(ByVal Value As String)
            mCore.sPrintOrder = Value
        End Set
    End Property


    Public Property sISDelTerms() As String Implements IMTASOHD.sISDelTerms
        Get
            Return mCore.sISDelTerms
        End Get
        Set(ByVal Value As String)
            mCore.sISDelTerms = Value
        End Set
    End Property


    Public Property iISDelMode() As Short Implements IMTASOHD.iISDelMode
        Get
            Return mCore.iISDelMode
        End Get
        Set(ByVal Value As Short)
            mCore.iISDelMode = Value
        End Set
    End Property


    Public Property sSlsp() As String Implements IMTASOHD.sSlsp
        Get
            Return mCore.sSlsp
        End Get
        Set(ByVal Value As String)
            mCore.sSlsp = Value
        End Set
    End Property


    Public Property sUpdateStock() As String Implements IMTASOHD.sUpdateStock
        Get
            Return mCore.sUpdateStock
        End Get
        Set(ByVal Value As String)
            mCore.sUpdateStock = Value
        End Set
    End Property


    Public Property sUserComplete() As String Implements IMTASOHD.sUserComplete
        Get
            Return mCore.sUserComplete
        End Get
        Set(ByVal Value As String)
            mCore.sUserComplete = Value
        End Set
    End Property


    Public Property sChgVAT() As String Implements IMTASOHD.sChgVAT
        Get
            Return mCore.sChgVAT
        End Get
        Set(ByVal Value As String)
            mCore.sChgVAT = Value
        End Set
    End Property


    Public Property lEDIVersion() As Integer Implements IMTASOHD.lEDIVersion
        Get
            Return mCore.lEDIVersion
        End Get
        Set(ByVal Value As Integer)
            mCore.lEDIVersion = Value
        End Set
    End Property



    Public Property dPostDateTime() As Double Implements IMTASOHD.dPostDateTime
        Get
            Return mCore.dPostDateTime
        End Get
        Set(ByVal Value As Double)
            mCore.dPostDateTime = Value
        End Set
    End Property



    Public Property iCWOBank() As Short Implements IMTASOHD.iCWOBank
        Get
            Return mCore.iCWOBank
        End Get
        Set(ByVal Value As Short)
            mCore.iCWOBank = Value
        End Set
    End Property



    Public Property sCWOPmtAction() As String Implements IMTASOHD.sCWOPmtAction
        Get
            Return mCore.sCWOPmtAction
        End Get
        Set(ByVal Value As String)
            mCore.sCWOPmtAction = Value
        End Set
    End Property



    Public Property sCWOUnused() As String Implements IMTASOHD.sCWOUnused
        Get
            Return mCore.sCWOUnused
        End Get
        Set(ByVal Value As String)
            mCore.sCWOUnused = Value
        End Set
    End Property



    Public Property dCWOPmtDate() As Integer Implements IMTASOHD.dCWOPmtDate
        Get
            Return mCore.dCWOPmtDate
        End Get
        Set(ByVal Value As Integer)
            mCore.dCWOPmtDate = Value
        End Set
    End Property



    Public Property sCWORef() As String Implements IMTASOHD.sCWORef
        Get
            Return mCore.sCWORef
        End Get
        Set(ByVal Value As String)
            mCore.sCWORef = Value
        End Set
    End Property



    Public Property sCWOChqNo() As String Implements IMTASOHD.sCWOChqNo
        Get
            Return mCore.sCWOChqNo
        End Get
        Set(ByVal Value As String)
            mCore.sCWOChqNo = Value
        End Set
    End Property



    Public Property dCWOChqDate() As Integer Implements IMTASOHD.dCWOChqDate
        Get
            Return mCore.dCWOChqDate
        End Get
        Set(ByVal Value As Integer)
            mCore.dCWOChqDate = Value
        End Set
    End Property



    Public Property sCWONote() As String Implements IMTASOHD.sCWONote
        Get
            Return mCore.sCWONote
        End Get
        Set(ByVal Value As String)
            mCore.sCWONote = Value
        End Set
    End Property


    Public Property cCWOPmtAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOHD.cCWOPmtAmt
        Get
            Return mCore.cCWOPmtAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cCWOPmtAmt = Value
        End Set
    End Property


    Public Property cCWOInvAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOHD.cCWOInvAmt
        Get
            Return mCore.cCWOInvAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cCWOInvAmt = Value
        End Set
    End Property


    Public Property cCWOAllocDisc() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOHD.cCWOAllocDisc
        Get
            Return mCore.cCWOAllocDisc
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cCWOAllocDisc = Value
        End Set
    End Property


    Public Property cCWOAllocCash() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOHD.cCWOAllocCash
        Get
            Return mCore.cCWOAllocCash
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cCWOAllocCash = Value
        End Set
    End Property



    Public Property sSlip() As String Implements IMTASOHD.sSlip
        Get
            Return mCore.sSlip
        End Get
        Set(ByVal Value As String)
            mCore.sSlip = Value
        End Set
    End Property



    Public Property sMarketCode() As String Implements IMTASOHD.sMarketCode
        Get
            Return mCore.sMarketCode
        End Get
        Set(ByVal Value As String)
            mCore.sMarketCode = Value
        End Set
    End Property


    Public Property cOrdNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOHD.cOrdNetAmt
        Get
            Return mCore.cOrdNetAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cOrdNetAmt = Value
        End Set
    End Property


    Public Property cOrdCostAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOHD.cOrdCostAmt
        Get
            Return mCore.cOrdCostAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cOrdCostAmt = Value
        End Set
    End Property


    Public Property cOrdServAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOHD.cOrdServAmt
        Get
            Return mCore.cOrdServAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cOrdServAmt = Value
        End Set
    End Property


    Public Property cOrdSDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOHD.cOrdSDiscAmt
        Get
            Return mCore.cOrdSDiscAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cOrdSDiscAmt = Value
        End Set
    End Property


    Public Property cOrdVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOHD.cOrdVATAmt
        Get
            Return mCore.cOrdVATAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cOrdVATAmt = Value
        End Set
    End Property



    Public Property sKeyType() As String Implements IMTASOHD.sKeyType
        Get
            Return mCore.sKeyType
        End Get
        Set(ByVal Value As String)
            mCore.sKeyType = Value
        End Set
    End Property



    Public Property sXMLInvoice() As String Implements IMTASOHD.sXMLInvoice
        Get
            Return mCore.sXMLInvoice
        End Get
        Set(ByVal Value As String)
            mCore.sXMLInvoice = Value
        End Set
    End Property



    Public Property sInvType() As String Implements IMTASOHD.sInvType
        Get
            Return mCore.sInvType
        End Get
        Set(ByVal Value As String)
            mCore.sInvType = Value
        End Set
    End Property


    Public Property sIsIR35() As String Implements IMTASOHD.sIsIR35
        Get
            Return mCore.sIsIR35
        End Get
        Set(ByVal Value As String)
            mCore.sIsIR35 = Value
        End Set
    End Property



    Public Property sDiscMethod() As String Implements IMTASOHD.sDiscMethod
        Get
            Return mCore.sDiscMethod
        End Get
        Set(ByVal Value As String)
            mCore.sDiscMethod = Value
        End Set
    End Property



    Public Property sProjectCode() As String Implements IMTASOHD.sProjectCode
        Get
            Return mCore.sProjectCode
        End Get
        Set(ByVal Value As String)
            mCore.sProjectCode = Value
        End Set
    End Property



    Public Property sCWOIsProtx() As String Implements IMTASOHD.sCWOIsProtx
        Get
            Return mCore.sCWOIsProtx
        End Get
        Set(ByVal Value As String)
            mCore.sCWOIsProtx = Value
        End Set
    End Property



    Public Property sngOverallDisc() As Single Implements IMTASOHD.sngOverallDisc
        Get
            Return mCore.sngOverallDisc
        End Get
        Set(ByVal Value As Single)
            mCore.sngOverallDisc = Value
        End Set
    End Property


    Public Property sIsRetailOrder() As String Implements IMTASOHD.sIsRetailOrder
        Get
            Return mCore.sIsRetailOrder
        End Get
        Set(ByVal Value As String)
            mCore.sIsRetailOrder = Value
        End Set
    End Property


    Public Property cMaxRCSLAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOHD.cMaxRCSLAmt
        Get
            Return mCore.cMaxRCSLAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cMaxRCSLAmt = Value
        End Set
    End Property


    Public Property cInvRCSLAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOHD.cInvRCSLAmt
        Get
            Return mCore.cInvRCSLAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cInvRCSLAmt = Value
        End Set
    End Property



    Public Property lCWOProtxLogID() As Integer Implements IMTASOHD.lCWOProtxLogID
        Get
            Return mCore.lCWOProtxLogID
        End Get
        Set(ByVal Value As Integer)
            mCore.lCWOProtxLogID = Value
        End Set
    End Property


    Public Property dExpPayDate() As Integer Implements IMTASOHD.dExpPayDate
        Get
            Return mCore.dExpPayDate
        End Get
        Set(ByVal Value As Integer)
            mCore.dExpPayDate = Value
        End Set
    End Property



    Public Property cFCOrdNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOHD.cFCOrdNetAmt
        Get
            Return mCore.cFCOrdNetAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cFCOrdNetAmt = Value
        End Set
    End Property



    Public Property cFCOrdVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOHD.cFCOrdVATAmt
        Get
            Return mCore.cFCOrdVATAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cFCOrdVATAmt = Value
        End Set
    End Property



    Public Property cFCOrdDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOHD.cFCOrdDiscAmt
        Get
            Return mCore.cFCOrdDiscAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cFCOrdDiscAmt = Value
        End Set
    End Property



    Public Property sFCCode() As String Implements IMTASOHD.sFCCode
        Get
            Return mCore.sFCCode
        End Get
        Set(ByVal Value As String)
            mCore.sFCCode = Value
        End Set
    End Property



    ''' <summary>
    ''' No member here combines dblFCRate with the cFC amounts. Any conversion between the cOrd
    ''' values and the cFCOrd values is not done in this class.
    ''' </summary>
    Public Property dblFCRate() As Double Implements IMTASOHD.dblFCRate
        Get
            Return mCore.dblFCRate
        End Get
        Set(ByVal Value As Double)
            mCore.dblFCRate = Value
        End Set
    End Property



    Public Property cFCCWOPmtAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOHD.cFCCWOPmtAmt
        Get
            Return mCore.cFCCWOPmtAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cFCCWOPmtAmt = Value
        End Set
    End Property



    Public Property cFCCWOInvAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOHD.cFCCWOInvAmt
        Get
            Return mCore.cFCCWOInvAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cFCCWOInvAmt = Value
        End Set
    End Property



    Public Property cFCCWOAllocDisc() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOHD.cFCCWOAllocDisc
        Get
            Return mCore.cFCCWOAllocDisc
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cFCCWOAllocDisc = Value
        End Set
    End Property


    Public Property cFCCWOAllocCost() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASOHD.cFCCWOAllocCost
        Get
            Return mCore.cFCCWOAllocCost
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cFCCWOAllocCost = Value
        End Set
    End Property


    ''' <summary>
    ''' Integer caps this at 2,147,483,647, the largest value the property can carry.
    ''' </summary>
    Public Property lOrdWeightInGrams() As Integer Implements IMTASOHD.lOrdWeightInGrams
        Get
            Return mCore.lOrdWeightInGrams
        End Get
        Set(ByVal Value As Integer)
            mCore.lOrdWeightInGrams = Value
        End Set
    End Property

#End Region



#Region "Methods And Functions"

    ''' <summary>
    ''' Returns True only when the two lengths are equal. For example, a table length of 512 against
    ''' a record length of 500 gives False, and so does a record that is longer than the table.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTASOHD.RecordLengthIsValid
        RecordLengthIsValid = DataTable1_Renamed.Length = mCore.Length
    End Function

    ''' <summary>
    ''' Returns the table's error value as an Integer. The Find, Open, Update and Insert methods
    ''' return only a Boolean, so this is the member that exposes the table's own error value.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTASOHD.GetLastError
        GetLastError = DataTable1_Renamed.GetLastError()
    End Function

    ''' <summary>
    ''' Returns a new wrapper whose record buffer is given this wrapper's buffer through Moveto.
    ''' Clone never calls Open on the new wrapper, so table operations on the copy run against a
    ''' table that this method has not opened.
    ''' </summary>
    Function Clone() As IMTASOHD Implements IMTASOHD.Clone
        ' Running the constructor gives the copy its own DTASOHD and its own initial mCore before
        ' Moveto is applied.
        Dim lTable As New MTASOHD
        lTable.mCore.Buffer.Moveto(mCore.Buffer)
        Return lTable
    End Function


    ''' <summary>
    ''' Computed by BuildCRC on mCore, the record object the properties write to, and not by calling
    ''' anything on DataTable1_Renamed.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTASOHD.CRC
        CRC = mCore.BuildCRC()
    End Function

#End Region


#Region "DataTable Methods"

#Region "Properties"
    ''' <summary>
    ''' These three read-only properties are answered by the table object on every read, with
    ''' nothing cached here. Length is the same value that RecordLengthIsValid compares with
    ''' mCore.Length.
    ''' </summary>
    ReadOnly Property TableName() As String Implements IMTASOHD.TableName
        Get
            Return DataTable1_Renamed.TableName
        End Get
    End Property

    ReadOnly Property Count() As Integer Implements IMTASOHD.Count
        Get
            Return DataTable1_Renamed.Count
        End Get
    End Property

    ReadOnly Property Length() As Integer Implements IMTASOHD.Length
        Get
            Return DataTable1_Renamed.Length
        End Get
    End Property
#End Region


#Region "Reindex"
    ''' <summary>
    ''' Forwards to the table and returns its Boolean. mCore is not reassigned afterwards.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTASOHD.ReIndex
        ReIndex = DataTable1_Renamed.ReIndex()
    End Function
#End Region

#Region "Open/Close"
    ''' <summary>
    ''' DataPath is required. FileName, OpenMode and TrxID fall back to their declared defaults,
    ''' btrOpen.Normal and eTrxIDs.eTrxNone for the last two, and all four are passed on unchanged.
    ''' A failed open shows up as a False result, with the table's error value available from
    ''' GetLastError.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTASOHD.Open
        Open = DataTable1_Renamed.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTASOHD.Close
        ' Close is written without parentheses, which VB treats as a call with no arguments.
        Close = DataTable1_Renamed.Close
    End Function
#End Region

#Region "Search Functions By Current Index..."

    '------------------------------- SEARCHBYKEY0 -------------------------------------

    Public Sub SearchByKey0(ByVal sCCode As String) Implements IMTASOHD.SearchByKey0
        ' Each SearchByKeyN passes its values, in the order given, to the table's SearchByKeyN and
        ' returns nothing. No Search method reassigns mCore; the Find methods that follow do. Key
        ' 0 takes sCCode alone.
        DataTable1_Renamed.SearchByKey0(sCCode)
    End Sub

    ''' <summary>
    ''' Named alias of SearchByKey0. Every named SearchBy method in this region forwards to the same
    ''' table call as the numbered method beside it, so the two forms cannot give different results.
    ''' </summary>
    Public Sub SearchByCCode(ByVal sCCode As String) Implements IMTASOHD.SearchByCCode
        DataTable1_Renamed.SearchByKey0(sCCode)
    End Sub

    Public Sub PopulateKey0() Implements IMTASOHD.PopulateKey0
        ' Each PopulateKeyN calls the table's no-argument overload of SearchByKeyN. The key values
        ' it uses are therefore decided inside the table, not supplied by the caller as in the
        ' overloads beside it.
        DataTable1_Renamed.SearchByKey0()
    End Sub

    '------------------------------- SEARCHBYKEY1 -------------------------------------

    Public Sub SearchByKey1(ByVal sKeyType As String, ByVal sInvoiced As String, ByVal lSONum As Integer) Implements IMTASOHD.SearchByKey1
        ' Key 1 combines sKeyType, sInvoiced and lSONum in that order. The first two are both
        ' Strings, so transposing them still compiles, and argument order is the only thing that
        ' keeps them apart.
        DataTable1_Renamed.SearchByKey1(sKeyType, sInvoiced, lSONum)
    End Sub

    Public Sub SearchByKeyTypeInvoicedSONum(ByVal sKeyType As String, ByVal sInvoiced As String, ByVal lSONum As Integer) Implements IMTASOHD.SearchByKeyTypeInvoicedSONum
        DataTable1_Renamed.SearchByKey1(sKeyType, sInvoiced, lSONum)
    End Sub

    Public Sub PopulateKey1() Implements IMTASOHD.PopulateKey1
        DataTable1_Renamed.SearchByKey1()
    End Sub

    '------------------------------- SEARCHBYKEY2 -------------------------------------

    Public Sub SearchByKey2(ByVal lSONum As Integer) Implements IMTASOHD.SearchByKey2
        ' Key 2 is lSONum alone. Key 6 adds sCCode in front of it.
        DataTable1_Renamed.SearchByKey2(lSONum)
    End Sub

    Public Sub SearchBySONum(ByVal lSONum As Integer) Implements IMTASOHD.SearchBySONum
        DataTable1_Renamed.SearchByKey2(lSONum)
    End Sub

    Public Sub PopulateKey2() Implements IMTASOHD.PopulateKey2
        DataTable1_Renamed.SearchByKey2()
    End Sub

    '------------------------------- SEARCHBYKEY3 -------------------------------------

    Public Sub SearchByKey3(ByVal sCCode As String, ByVal sKeyType As String, ByVal sInvoiced As String, ByVal dSODate As Integer) Implements IMTASOHD.SearchByKey3
        ' Key 3 takes sCCode, sKeyType, sInvoiced and then dSODate. The first three are all
        ' Strings, so a caller who swaps them gets no compile error.
        DataTable1_Renamed.SearchByKey3(sCCode, sKeyType, sInvoiced, dSODate)
    End Sub

    Public Sub SearchByCCodeKeyTypeInvoicedSODate(ByVal sCCode As String, ByVal sKeyType As String, ByVal sInvoiced As String, ByVal dSODate As Integer) Implements IMTASOHD.SearchByCCodeKeyTypeInvoicedSODate
        DataTable1_Renamed.SearchByKey3(sCCode, sKeyType, sInvoiced, dSODate)
    End Sub

    Public Sub PopulateKey3() Implements IMTASOHD.PopulateKey3
        DataTable1_Renamed.SearchByKey3()
    End Sub

    '------------------------------- SEARCHBYKEY4 -------------------------------------

    Public Sub SearchByKey4(ByVal dExpShp As Integer) Implements IMTASOHD.SearchByKey4
        ' Key 4 is dExpShp alone, in the Integer form the dExpShp property holds.
        DataTable1_Renamed.SearchByKey4(dExpShp)
    End Sub

    Public Sub SearchByExpShp(ByVal dExpShp As Integer) Implements IMTASOHD.SearchByExpShp
        DataTable1_Renamed.SearchByKey4(dExpShp)
    End Sub

    Public Sub PopulateKey4() Implements IMTASOHD.PopulateKey4
        DataTable1_Renamed.SearchByKey4()
    End Sub

    '------------------------------- SEARCHBYKEY5 -------------------------------------

    Public Sub SearchByKey5(ByVal sMarketCode As String) Implements IMTASOHD.SearchByKey5
        ' Key 5 is the single String sMarketCode.
        DataTable1_Renamed.SearchByKey5(sMarketCode)
    End Sub

    Public Sub SearchByMarketCode(ByVal sMarketCode As String) Implements IMTASOHD.SearchByMarketCode
        DataTable1_Renamed.SearchByKey5(sMarketCode)
    End Sub

    Public Sub PopulateKey5() Implements IMTASOHD.PopulateKey5
        DataTable1_Renamed.SearchByKey5()
    End Sub

    '------------------------------- SEARCHBYKEY6 -------------------------------------

    Public Sub SearchByKey6(ByVal sCCode As String, ByVal lSONum As Integer) Implements IMTASOHD.SearchByKey6
        ' Key 6 pairs sCCode with lSONum, where Key 2 takes lSONum without sCCode.
        DataTable1_Renamed.SearchByKey6(sCCode, lSONum)
    End Sub

    Public Sub SearchByCCodeSONum(ByVal sCCode As String, ByVal lSONum As Integer) Implements IMTASOHD.SearchByCCodeSONum
        DataTable1_Renamed.SearchByKey6(sCCode, lSONum)
    End Sub

    Public Sub PopulateKey6() Implements IMTASOHD.PopulateKey6
        DataTable1_Renamed.SearchByKey6()
    End Sub

    '------------------------------- SEARCHBYKEY7 -------------------------------------

    Public Sub SearchByKey7(ByVal dSODate As Integer) Implements IMTASOHD.SearchByKey7
        ' Key 7 is dSODate alone, while Key 3 puts dSODate last after three String parts.
        DataTable1_Renamed.SearchByKey7(dSODate)
    End Sub

    Public Sub SearchBySODate(ByVal dSODate As Integer) Implements IMTASOHD.SearchBySODate
        DataTable1_Renamed.SearchByKey7(dSODate)
    End Sub

    Public Sub PopulateKey7() Implements IMTASOHD.PopulateKey7
        DataTable1_Renamed.SearchByKey7()
    End Sub

    '------------------------------- SEARCHBYKEY8 -------------------------------------

    Public Sub SearchByKey8(ByVal sInvoiced As String, ByVal sCCode As String) Implements IMTASOHD.SearchByKey8
        ' Key 8 puts sInvoiced before sCCode, the reverse of their order in Key 3. Both are
        ' Strings, so the order must be kept by hand.
        DataTable1_Renamed.SearchByKey8(sInvoiced, sCCode)
    End Sub

    Public Sub SearchByInvoicedCCode(ByVal sInvoiced As String, ByVal sCCode As String) Implements IMTASOHD.SearchByInvoicedCCode
        DataTable1_Renamed.SearchByKey8(sInvoiced, sCCode)
    End Sub

    Public Sub PopulateKey8() Implements IMTASOHD.PopulateKey8
        DataTable1_Renamed.SearchByKey8()
    End Sub

    '------------------------------- SEARCHBYKEY9 -------------------------------------

    Public Sub SearchByKey9(ByVal sInvoiced As String, ByVal sSlsp As String) Implements IMTASOHD.SearchByKey9
        ' Key 9 pairs sInvoiced with sSlsp. Both are Strings, so argument order again decides
        ' which is which.
        DataTable1_Renamed.SearchByKey9(sInvoiced, sSlsp)
    End Sub

    Public Sub SearchByInvoicedSlsp(ByVal sInvoiced As String, ByVal sSlsp As String) Implements IMTASOHD.SearchByInvoicedSlsp
        DataTable1_Renamed.SearchByKey9(sInvoiced, sSlsp)
    End Sub

    Public Sub PopulateKey9() Implements IMTASOHD.PopulateKey9
        DataTable1_Renamed.SearchByKey9()
    End Sub

    '------------------------------- SEARCHBYKEY10 -------------------------------------

    Public Sub SearchByKey10(ByVal sInvoiced As String, ByVal lSONum As Integer) Implements IMTASOHD.SearchByKey10
        ' Key 10 is sInvoiced followed by lSONum, the same two values that form the tail of Key 1.
        DataTable1_Renamed.SearchByKey10(sInvoiced, lSONum)
    End Sub

    Public Sub SearchByInvoicedSONum(ByVal sInvoiced As String, ByVal lSONum As Integer) Implements IMTASOHD.SearchByInvoicedSONum
        DataTable1_Renamed.SearchByKey10(sInvoiced, lSONum)
    End Sub

    Public Sub PopulateKey10() Implements IMTASOHD.PopulateKey10
        DataTable1_Renamed.SearchByKey10()
    End Sub

#End Region


#Region "Find Functions..."

    ''' <summary>
    ''' Each Find method returns the table's Boolean and passes LockType through unchanged, with
    ''' btrLock.None as the default when the caller gives none.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOHD.FindLessOrEqual
        FindLessOrEqual = DataTable1_Renamed.FindLessOrEqual(LockType)
        ' mCore is reassigned whether the find succeeded or not. After a False result, the
        ' properties therefore read whatever record the table left in BaseRecord.
        mCore = DataTable1_Renamed.BaseRecord
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOHD.FindLessThan
        FindLessThan = DataTable1_Renamed.FindLessThan(LockType)
        mCore = DataTable1_Renamed.BaseRecord
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOHD.FindLast
        FindLast = DataTable1_Renamed.FindLast(LockType)
        mCore = DataTable1_Renamed.BaseRecord
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOHD.FindPrevious
        FindPrevious = DataTable1_Renamed.FindPrevious(LockType)
        mCore = DataTable1_Renamed.BaseRecord
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOHD.FindExact
        FindExact = DataTable1_Renamed.FindExact(LockType)
        mCore = DataTable1_Renamed.BaseRecord
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOHD.FindNext
        FindNext = DataTable1_Renamed.FindNext(LockType)
        mCore = DataTable1_Renamed.BaseRecord
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOHD.FindFirst
        FindFirst = DataTable1_Renamed.FindFirst(LockType)
        mCore = DataTable1_Renamed.BaseRecord
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOHD.FindNearest
        FindNearest = DataTable1_Renamed.FindNearest(LockType)
        mCore = DataTable1_Renamed.BaseRecord
    End Function
#End Region

#Region "Data Manipulation Methods"
    ''' <summary>
    ''' Forwards with no record argument and does not reassign mCore afterwards. Insert, by
    ''' contrast, hands the table a record and then re-reads it.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTASOHD.Update
        Update = DataTable1_Renamed.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTASOHD.Insert
        ' Reuses InsertFromSimilarTable with this wrapper as the source, so the inserted record is
        ' produced from this wrapper's own mCore.
        Return Me.InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' Table.mCore is read directly, so a Nothing argument raises NullReferenceException before the
    ''' table is touched.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTASOHD) As Boolean Implements IMTASOHD.InsertFromSimilarTable
        ' The table is given the result of mCore.Clone, not the source's mCore itself. This step
        ' has to come before Insert, because the table's Insert receives no record argument.
        DataTable1_Renamed.BaseRecord = Table.mCore.Clone
        InsertFromSimilarTable = DataTable1_Renamed.Insert()
        ' After this line, the wrapper's properties read the record object the table holds after
        ' Insert. When Table is another wrapper, this one no longer reads its own earlier mCore.
        mCore = DataTable1_Renamed.BaseRecord
    End Function

    ''' <summary>
    ''' Forwards to the table and does not reassign mCore.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTASOHD.Zap
        Zap = DataTable1_Renamed.Zap()
    End Function
#End Region

#End Region

End Class
