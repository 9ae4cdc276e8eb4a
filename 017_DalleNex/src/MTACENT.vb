Imports System.Runtime.InteropServices

''' <summary>
''' MTACENT gives typed, per-field access to the MTACENTRecord buffer of one ISAMFile. The
''' properties only read and write that in-memory buffer. A change reaches the file only when
''' Update or Insert succeeds, and a Find or Insert can replace the buffer the properties see.
''' </summary>
Public Class MTACENT
    Implements IMTACENT

#Region " Data Buffer, Properties and CopyFrom "
    ''' <summary>
    ''' Holds the file, its position and any locks. It is assigned only in New and never
    ''' replaced, so every method acts on the same file for the life of the instance.
    ''' </summary>
    Private _BtrieveFile As ISAMFile
    ''' <summary>
    ''' Typed view of _BtrieveFile.Buffer. It must be taken from the file again after any call
    ''' that can swap the file's buffer, which is why every Find and InsertFromSimilarTable
    ''' reassign it. It is Friend, so code elsewhere in the assembly can hold a reference that
    ''' stops being current after such a call.
    ''' </summary>
    Friend RecordBuffer As MTACENTRecord

    ''' <summary>
    ''' Opens nothing. A new instance only has its file object and that file's buffer, so Open
    ''' must run before any Find, Update, Insert or Zap.
    ''' </summary>
    Public Sub New()
        ' Failures are not handled here. The exception reaches the caller and no instance is
        ' produced.
        Try
            ' Each MTACENT builds its own ISAMFile object here, so two instances never share this
            ' field's file object. Data moves between instances only through Clone or
            ' InsertFromSimilarTable, never through a shared reference.
            _BtrieveFile = New ISAMFile()
            ' Every property depends on this field being set.
            RecordBuffer = _BtrieveFile.Buffer
        Catch ex As Exception
            ' Rethrowing leaves the instance unbuilt. If the failure came from reading Buffer
            ' rather than from New ISAMFile, the file object was already created but is dropped
            ' along with the instance.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Strings pass between the caller and the record unchanged by this class; any fixed width,
    ''' padding or trimming is done by the record. A Nothing value is handed on as Nothing, not
    ''' turned into an empty string.
    ''' </summary>
    Public Property sName() As String Implements IMTACENT.sName
        Get
            ' Reads from whichever buffer RecordBuffer points at when the getter runs. The same
            ' call made before and after a Find can therefore return different names without any
            ' setter being used.
            Return RecordBuffer.sName
        End Get
        Set(ByVal value As String)
            ' The new name sits only in the buffer, and SetKeyValues is not called, so this does
            ' not change the search key used by SearchByName. If a Find runs before Update,
            ' RecordBuffer is repointed and this edit may no longer be what the properties show.
            RecordBuffer.sName = value
        End Set
    End Property

    ''' <summary>
    ''' x goes straight to the record's array with no bounds check here. The valid range is
    ''' whatever MTACENTRecord declares, and an index outside it throws there.
    ''' </summary>
    Public Property sAddr(ByVal x As Integer) As String Implements IMTACENT.sAddr
        Get
            ' x is forwarded unchanged, so the first valid index is whatever MTACENTRecord's array
            ' uses. The getter adds no offset.
            Return RecordBuffer.sAddr(x)
        End Get
        Set(ByVal value As String)
            ' Only element x changes. The other address lines stay in the buffer as they were, and
            ' none of them reaches the file until Update or Insert succeeds.
            RecordBuffer.sAddr(x) = value
        End Set
    End Property

    ''' <summary>
    ''' No format check is made here; whatever string is set is what Update writes.
    ''' </summary>
    Public Property sPostcode() As String Implements IMTACENT.sPostcode
        Get
            ' Returned from the current buffer with no trimming by this class. A comparison
            ' against a typed-in value should allow for whatever form the record returns.
            Return RecordBuffer.sPostcode
        End Get
        Set(ByVal value As String)
            ' The value passes to the record as given. Whether the record stores some values
            ' differently from others is decided by MTACENTRecord, not here.
            RecordBuffer.sPostcode = value
        End Set
    End Property

    ''' <summary>
    ''' A plain pass-through like sName. No lookup against any list is made here, and the value
    ''' changes on the file only after Update succeeds.
    ''' </summary>
    Public Property sCountry() As String Implements IMTACENT.sCountry
        Get
            Return RecordBuffer.sCountry
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCountry = value
        End Set
    End Property

    ''' <summary>
    ''' Held as a String, so spaces and leading zeros set by a caller are kept as typed. Nothing in
    ''' this class normalises the format.
    ''' </summary>
    Public Property sTelNo() As String Implements IMTACENT.sTelNo
        Get
            Return RecordBuffer.sTelNo
        End Get
        Set(ByVal value As String)
            RecordBuffer.sTelNo = value
        End Set
    End Property

    ''' <summary>
    ''' Stored exactly as set with no check here. Like every String property in this class, it
    ''' reaches the file only through Update or Insert.
    ''' </summary>
    Public Property sFax() As String Implements IMTACENT.sFax
        Get
            Return RecordBuffer.sFax
        End Get
        Set(ByVal value As String)
            RecordBuffer.sFax = value
        End Set
    End Property

    ''' <summary>
    ''' No format check is made in this class. A value with no at sign is written by Update just the
    ''' same as a well-formed one.
    ''' </summary>
    Public Property sEmail() As String Implements IMTACENT.sEmail
        Get
            Return RecordBuffer.sEmail
        End Get
        Set(ByVal value As String)
            RecordBuffer.sEmail = value
        End Set
    End Property

    ''' <summary>
    ''' Passed through unchanged, like sRSSFeedURL, with no check that the value is well formed or
    ''' reachable.
    ''' </summary>
    Public Property sWWW() As String Implements IMTACENT.sWWW
        Get
            Return RecordBuffer.sWWW
        End Get
        Set(ByVal value As String)
            RecordBuffer.sWWW = value
        End Set
    End Property

    ''' <summary>
    ''' A separate String from sCountry, with its own setter. Changing one leaves the other as it
    ''' was, and nothing here keeps the two consistent.
    ''' </summary>
    Public Property sECCntry() As String Implements IMTACENT.sECCntry
        Get
            Return RecordBuffer.sECCntry
        End Get
        Set(ByVal value As String)
            RecordBuffer.sECCntry = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a String, so leading zeros and letters survive. No format or check digits are
    ''' tested here.
    ''' </summary>
    Public Property sCoVatNum() As String Implements IMTACENT.sCoVatNum
        Get
            Return RecordBuffer.sCoVatNum
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCoVatNum = value
        End Set
    End Property

    ''' <summary>
    ''' Any String is accepted; this class does not restrict it to a fixed set of values. Callers
    ''' that test it must agree among themselves on what they compare against.
    ''' </summary>
    Public Property sPeriod13() As String Implements IMTACENT.sPeriod13
        Get
            Return RecordBuffer.sPeriod13
        End Get
        Set(ByVal value As String)
            RecordBuffer.sPeriod13 = value
        End Set
    End Property

    ''' <summary>
    ''' Holds any String with no restriction here. Callers reading it must agree on the values they
    ''' compare against, since this class maps none of them.
    ''' </summary>
    Public Property sOneDept() As String Implements IMTACENT.sOneDept
        Get
            Return RecordBuffer.sOneDept
        End Get
        Set(ByVal value As String)
            RecordBuffer.sOneDept = value
        End Set
    End Property

    ''' <summary>
    ''' Not cross-checked against sOneDept. Each of the two is set and stored independently, so a
    ''' caller that changes one may need to change the other too.
    ''' </summary>
    Public Property sDefDept() As String Implements IMTACENT.sDefDept
        Get
            Return RecordBuffer.sDefDept
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDefDept = value
        End Set
    End Property

    ''' <summary>
    ''' A Short holds -32,768 to 32,767. Assigning a larger Integer, such as 40000, throws
    ''' OverflowException in the conversion before this setter runs.
    ''' </summary>
    Public Property iLockDelay() As Short Implements IMTACENT.iLockDelay
        Get
            ' Returned as a Short. Widening it to Integer at the caller never fails, so only
            ' assignments into this property can overflow.
            Return RecordBuffer.iLockDelay
        End Get
        Set(ByVal value As Short)
            ' Negative values and zero are accepted here; nothing in this class refuses them.
            RecordBuffer.iLockDelay = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sName. Setting one does not copy into the other, so a caller that wants both
    ''' to match sets both before Update.
    ''' </summary>
    Public Property sECCompany() As String Implements IMTACENT.sECCompany
        Get
            Return RecordBuffer.sECCompany
        End Get
        Set(ByVal value As String)
            RecordBuffer.sECCompany = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a String with no parsing here, so its content is only interpreted by callers that
    ''' read it.
    ''' </summary>
    Public Property sAgeDayMonth() As String Implements IMTACENT.sAgeDayMonth
        Get
            Return RecordBuffer.sAgeDayMonth
        End Get
        Set(ByVal value As String)
            RecordBuffer.sAgeDayMonth = value
        End Set
    End Property

    ''' <summary>
    ''' x is not range-checked here, and each element is a Short, so values stay within -32,768
    ''' to 32,767. iPLAged is indexed the same way.
    ''' </summary>
    Public Property iSLAged(ByVal x As Integer) As Short Implements IMTACENT.iSLAged
        Get
            ' Reads element x of the current buffer's array. After a Find repoints RecordBuffer,
            ' the same x reads the element of the newly loaded record.
            Return RecordBuffer.iSLAged(x)
        End Get
        Set(ByVal value As Short)
            ' Writes one element only. A caller filling the whole array sets each index the record
            ' declares and then calls Update once afterwards.
            RecordBuffer.iSLAged(x) = value
        End Set
    End Property

    ''' <summary>
    ''' A separate array from iSLAged. Setting an element here leaves the matching iSLAged element
    ''' unchanged.
    ''' </summary>
    Public Property iPLAged(ByVal x As Integer) As Short Implements IMTACENT.iPLAged
        Get
            Return RecordBuffer.iPLAged(x)
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iPLAged(x) = value
        End Set
    End Property

    ''' <summary>
    ''' Held as an Integer. This class neither checks nor converts it, so any date meaning is
    ''' applied by callers and must match how the other d fields are written.
    ''' </summary>
    Public Property dFiscalEnd() As Integer Implements IMTACENT.dFiscalEnd
        Get
            ' Returns the raw Integer. A stored zero comes back as zero, and this class does not
            ' treat it as unset, so callers must decide what zero means.
            Return RecordBuffer.dFiscalEnd
        End Get
        Set(ByVal value As Integer)
            ' Any Integer is accepted, including negative values, and the value is written only by
            ' Update or Insert.
            RecordBuffer.dFiscalEnd = value
        End Set
    End Property

    ''' <summary>
    ''' Indexed by a elvaLixYear and a elvaLixPeriod. An Enum variable can
    ''' hold a value that is not one of its named members, and such a value reaches the record
    ''' unchecked here.
    ''' </summary>
    Public Property dFinPerSt(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As Integer Implements IMTACENT.dFinPerSt
        Get
            ' Year selects the first index and Period the second, in that order. Passing the two
            ' enums in the other order does not compile unless the types convert, so mix-ups show
            ' up at compile time only when Option Strict is On.
            Return RecordBuffer.dFinPerSt(Year, Period)
        End Get
        Set(ByVal value As Integer)
            ' Only the one Year and Period element changes. Every other period keeps its value
            ' until it is set separately.
            RecordBuffer.dFinPerSt(Year, Period) = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing here keeps a period's end at or after its start in dFinPerSt for the same Year
    ''' and Period. Set both before Update when either changes.
    ''' </summary>
    Public Property dFinPerEd(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As Integer Implements IMTACENT.dFinPerEd
        Get
            Return RecordBuffer.dFinPerEd(Year, Period)
        End Get
        Set(ByVal value As Integer)
            ' Writes only the end value. The matching dFinPerSt element is not touched, so a
            ' caller moving a period sets both.
            RecordBuffer.dFinPerEd(Year, Period) = value
        End Set
    End Property

    ''' <summary>
    ''' One value per Year and Period, like sSLClosed, sPLClosed and sCBClosed. Each of the four
    ''' has its own setter, so closing a period in all of them takes four assignments before
    ''' Update.
    ''' </summary>
    Public Property sNLClosed(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As String Implements IMTACENT.sNLClosed
        Get
            ' Reads the element for this Year and Period from the current buffer. The String is
            ' returned as the record holds it, with no mapping here.
            Return RecordBuffer.sNLClosed(Year, Period)
        End Get
        Set(ByVal value As String)
            ' Changes only sNLClosed. The sSLClosed, sPLClosed and sCBClosed elements for the same
            ' Year and Period stay as they were.
            RecordBuffer.sNLClosed(Year, Period) = value
        End Set
    End Property

    ''' <summary>
    ''' Indexed the same way as sNLClosed, by Year first and Period second.
    ''' </summary>
    Public Property sSLClosed(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As String Implements IMTACENT.sSLClosed
        Get
            Return RecordBuffer.sSLClosed(Year, Period)
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSLClosed(Year, Period) = value
        End Set
    End Property

    ''' <summary>
    ''' Same indexing as sNLClosed. The String is stored exactly as set, and nothing here checks it
    ''' against the other closed fields.
    ''' </summary>
    Public Property sPLClosed(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As String Implements IMTACENT.sPLClosed
        Get
            Return RecordBuffer.sPLClosed(Year, Period)
        End Get
        Set(ByVal value As String)
            RecordBuffer.sPLClosed(Year, Period) = value
        End Set
    End Property

    ''' <summary>
    ''' Same indexing as sNLClosed. Its Year and Period values pass through unchecked, as with
    ''' dFinPerSt.
    ''' </summary>
    Public Property sCBClosed(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As String Implements IMTACENT.sCBClosed
        Get
            Return RecordBuffer.sCBClosed(Year, Period)
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCBClosed(Year, Period) = value
        End Set
    End Property

    ''' <summary>
    ''' Like dSLDate and dPLDate, an Integer passed through with no check or conversion.
    ''' </summary>
    Public Property dNLDate() As Integer Implements IMTACENT.dNLDate
        Get
            ' Returned unchanged from the buffer; this class applies no date conversion on the way
            ' out.
            Return RecordBuffer.dNLDate
        End Get
        Set(ByVal value As Integer)
            ' Changing dNLDate leaves dSLDate and dPLDate as they were. Each of the three is
            ' stored on its own.
            RecordBuffer.dNLDate = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of dNLDate and dPLDate. No ordering between the three is kept here, so any of
    ''' them can hold a value above or below the others.
    ''' </summary>
    Public Property dSLDate() As Integer Implements IMTACENT.dSLDate
        Get
            Return RecordBuffer.dSLDate
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.dSLDate = value
        End Set
    End Property

    ''' <summary>
    ''' An Integer like dNLDate. Whatever the caller stores is what Update writes.
    ''' </summary>
    Public Property dPLDate() As Integer Implements IMTACENT.dPLDate
        Get
            Return RecordBuffer.dPLDate
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.dPLDate = value
        End Set
    End Property

    ''' <summary>
    ''' Account references are plain Integers. Nothing here checks that the account exists, so
    ''' an unknown number is stored and written as given. The same holds for every l...Acct
    ''' property below.
    ''' </summary>
    Public Property lSLAcct() As Integer Implements IMTACENT.lSLAcct
        Get
            ' Returns the stored Integer. Zero comes back as zero, and this class attaches no
            ' meaning to it.
            Return RecordBuffer.lSLAcct
        End Get
        Set(ByVal value As Integer)
            ' The account number lands in the buffer only. A Find before Update can leave it out
            ' of what the properties show, since the Find repoints RecordBuffer.
            RecordBuffer.lSLAcct = value
        End Set
    End Property

    ''' <summary>
    ''' The same kind of field as lSLAcct: an unchecked Integer that reaches the file only through
    ''' Update or Insert.
    ''' </summary>
    Public Property lPLAcct() As Integer Implements IMTACENT.lPLAcct
        Get
            Return RecordBuffer.lPLAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lPLAcct = value
        End Set
    End Property

    ''' <summary>
    ''' Read and written like any other l...Acct field; nothing here prevents setting it or treats
    ''' it differently.
    ''' </summary>
    Public Property lUnusedAcct() As Integer Implements IMTACENT.lUnusedAcct
        Get
            Return RecordBuffer.lUnusedAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lUnusedAcct = value
        End Set
    End Property

    ''' <summary>
    ''' Not compared with the other account fields, so the same number can be set in several of them
    ''' without complaint.
    ''' </summary>
    Public Property lSuspenseAcct() As Integer Implements IMTACENT.lSuspenseAcct
        Get
            Return RecordBuffer.lSuspenseAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lSuspenseAcct = value
        End Set
    End Property

    ''' <summary>
    ''' Stored independently. Setting it does not alter lProfitBFAcct or any other account field.
    ''' </summary>
    Public Property lRetEarnAcct() As Integer Implements IMTACENT.lRetEarnAcct
        Get
            Return RecordBuffer.lRetEarnAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lRetEarnAcct = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of lRetEarnAcct. A caller that keeps the two in step must set both before a
    ''' single Update.
    ''' </summary>
    Public Property lProfitBFAcct() As Integer Implements IMTACENT.lProfitBFAcct
        Get
            Return RecordBuffer.lProfitBFAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lProfitBFAcct = value
        End Set
    End Property

    ''' <summary>
    ''' Paired by name with lDiscTakenPLAcct, but each has its own setter and neither changes the
    ''' other.
    ''' </summary>
    Public Property lDiscGivenSLAcct() As Integer Implements IMTACENT.lDiscGivenSLAcct
        Get
            Return RecordBuffer.lDiscGivenSLAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lDiscGivenSLAcct = value
        End Set
    End Property

    ''' <summary>
    ''' An unchecked Integer. A negative number is stored as given, exactly as for the other account
    ''' fields.
    ''' </summary>
    Public Property lDiscTakenPLAcct() As Integer Implements IMTACENT.lDiscTakenPLAcct
        Get
            Return RecordBuffer.lDiscTakenPLAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lDiscTakenPLAcct = value
        End Set
    End Property

    ''' <summary>
    ''' Same pass-through as lStockAcct, and the two are not compared with each other here.
    ''' </summary>
    Public Property lStockAdjAcct() As Integer Implements IMTACENT.lStockAdjAcct
        Get
            Return RecordBuffer.lStockAdjAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lStockAdjAcct = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as an Integer in the range -2,147,483,648 to 2,147,483,647; nothing narrower is
    ''' enforced here.
    ''' </summary>
    Public Property lSalesAcct() As Integer Implements IMTACENT.lSalesAcct
        Get
            Return RecordBuffer.lSalesAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lSalesAcct = value
        End Set
    End Property

    ''' <summary>
    ''' Set and read like lSalesAcct, with no link between the two in this class.
    ''' </summary>
    Public Property lCOGSAcct() As Integer Implements IMTACENT.lCOGSAcct
        Get
            Return RecordBuffer.lCOGSAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lCOGSAcct = value
        End Set
    End Property

    ''' <summary>
    ''' An unchecked Integer. Setting it does not change lStockAdjAcct or lCOGSAcct.
    ''' </summary>
    Public Property lStockAcct() As Integer Implements IMTACENT.lStockAcct
        Get
            Return RecordBuffer.lStockAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lStockAcct = value
        End Set
    End Property

    ''' <summary>
    ''' Like the other account fields, its value reaches the file only when Update or Insert
    ''' succeeds after it is set.
    ''' </summary>
    Public Property lWriteOffAcct() As Integer Implements IMTACENT.lWriteOffAcct
        Get
            Return RecordBuffer.lWriteOffAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lWriteOffAcct = value
        End Set
    End Property

    ''' <summary>
    ''' Stored separately from lBankInterestPayAcct. Nothing here stops both holding the same
    ''' number.
    ''' </summary>
    Public Property lBankInterestRecAcct() As Integer Implements IMTACENT.lBankInterestRecAcct
        Get
            Return RecordBuffer.lBankInterestRecAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lBankInterestRecAcct = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of lBankInterestRecAcct and lBankChargesPayAcct; each is set on its own.
    ''' </summary>
    Public Property lBankInterestPayAcct() As Integer Implements IMTACENT.lBankInterestPayAcct
        Get
            Return RecordBuffer.lBankInterestPayAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lBankInterestPayAcct = value
        End Set
    End Property

    ''' <summary>
    ''' An unchecked Integer, read from the current buffer and written back only by Update or
    ''' Insert.
    ''' </summary>
    Public Property lBankChargesPayAcct() As Integer Implements IMTACENT.lBankChargesPayAcct
        Get
            Return RecordBuffer.lBankChargesPayAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lBankChargesPayAcct = value
        End Set
    End Property

    ''' <summary>
    ''' Handled like the other bank account fields: no lookup, no range check, and no link to the
    ''' fields around it.
    ''' </summary>
    Public Property lBankChqBookDutyAcct() As Integer Implements IMTACENT.lBankChqBookDutyAcct
        Get
            Return RecordBuffer.lBankChqBookDutyAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lBankChqBookDutyAcct = value
        End Set
    End Property

    ''' <summary>
    ''' Named without Acct but handled exactly like the l...Acct properties: an unchecked Integer
    ''' passed straight to the record.
    ''' </summary>
    Public Property lPLInvSuspense() As Integer Implements IMTACENT.lPLInvSuspense
        Get
            Return RecordBuffer.lPLInvSuspense
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lPLInvSuspense = value
        End Set
    End Property

    ''' <summary>
    ''' An unchecked Integer like the other account fields. Setting it does not change any other
    ''' field.
    ''' </summary>
    Public Property lODueInterestAcct() As Integer Implements IMTACENT.lODueInterestAcct
        Get
            Return RecordBuffer.lODueInterestAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lODueInterestAcct = value
        End Set
    End Property

    ''' <summary>
    ''' Another unchecked account Integer. Setting it does not set the debit card field that
    ''' follows, which has its own setter.
    ''' </summary>
    Public Property lProtxCreditCardCommissionsAcct() As Integer Implements IMTACENT.lProtxCreditCardCommissionsAcct
        Get
            Return RecordBuffer.lProtxCreditCardCommissionsAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lProtxCreditCardCommissionsAcct = value
        End Set
    End Property

    ''' <summary>
    ''' Stored on its own; a caller that changes both card account fields sets each one before
    ''' Update.
    ''' </summary>
    Public Property lProtxDebitCardChargesAcct() As Integer Implements IMTACENT.lProtxDebitCardChargesAcct
        Get
            Return RecordBuffer.lProtxDebitCardChargesAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lProtxDebitCardChargesAcct = value
        End Set
    End Property

    ''' <summary>
    ''' Not compared with the other account fields, so it may repeat a number used elsewhere in the
    ''' record.
    ''' </summary>
    Public Property lOpenBalAcct() As Integer Implements IMTACENT.lOpenBalAcct
        Get
            Return RecordBuffer.lOpenBalAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lOpenBalAcct = value
        End Set
    End Property

    ''' <summary>
    ''' An Integer recorded as given. Nothing here compares it with lNextBatch or advances it when a
    ''' backup happens.
    ''' </summary>
    Public Property lLastBackupBatchNo() As Integer Implements IMTACENT.lLastBackupBatchNo
        Get
            Return RecordBuffer.lLastBackupBatchNo
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lLastBackupBatchNo = value
        End Set
    End Property

    ''' <summary>
    ''' x is passed straight to the record's array with no bounds check. lPLDiscSplit is indexed
    ''' the same way.
    ''' </summary>
    Public Property lSLDiscSplit(ByVal x As Integer) As Integer Implements IMTACENT.lSLDiscSplit
        Get
            ' Reads element x of the current buffer. Elements are not summed or checked against
            ' each other here.
            Return RecordBuffer.lSLDiscSplit(x)
        End Get
        Set(ByVal value As Integer)
            ' Writes a single element. Other elements keep their values, so a caller expecting
            ' them to balance must adjust each one.
            RecordBuffer.lSLDiscSplit(x) = value
        End Set
    End Property

    ''' <summary>
    ''' A separate array from lSLDiscSplit. Setting an element here leaves lSLDiscSplit as it was.
    ''' </summary>
    Public Property lPLDiscSplit(ByVal x As Integer) As Integer Implements IMTACENT.lPLDiscSplit
        Get
            Return RecordBuffer.lPLDiscSplit(x)
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lPLDiscSplit(x) = value
        End Set
    End Property

    ''' <summary>
    ''' Reading this does not advance it. A caller taking a number reads it, stores the next
    ''' value and calls Update. If that is done without a lock taken by the Find, two users can
    ''' read the same value. At 2,147,483,647, adding 1 in checked Integer arithmetic throws
    ''' OverflowException.
    ''' </summary>
    Public Property lNextBatch() As Integer Implements IMTACENT.lNextBatch
        Get
            ' Returns the stored value only. Reading it twice without a set in between gives the
            ' same number both times.
            Return RecordBuffer.lNextBatch
        End Get
        Set(ByVal value As Integer)
            ' For example, after a locking Find the getter returns 41, the caller keeps 41 and
            ' sets 42 here, and Update writes 42. Until that Update succeeds, the file still holds
            ' 41.
            RecordBuffer.lNextBatch = value
        End Set
    End Property

    ''' <summary>
    ''' Same rule as lNextBatch: the value changes only when a caller sets it and Update
    ''' succeeds.
    ''' </summary>
    Public Property lNextSLInvNum() As Integer Implements IMTACENT.lNextSLInvNum
        Get
            ' Returns the number held in this instance's buffer, which reflects the file only as
            ' of the last Find.
            Return RecordBuffer.lNextSLInvNum
        End Get
        Set(ByVal value As Integer)
            ' A value lower than the current one is not refused. A caller that moves it backwards
            ' can cause numbers to be handed out again.
            RecordBuffer.lNextSLInvNum = value
        End Set
    End Property

    ''' <summary>
    ''' Same rule as lNextBatch; two callers reading without a lock can be given the same
    ''' number.
    ''' </summary>
    Public Property lNextSLDispNum() As Integer Implements IMTACENT.lNextSLDispNum
        Get
            Return RecordBuffer.lNextSLDispNum
        End Get
        Set(ByVal value As Integer)
            ' Independent of lNextSLInvNum. Advancing one does not advance the other.
            RecordBuffer.lNextSLDispNum = value
        End Set
    End Property

    ''' <summary>
    ''' Same rule as lNextBatch: read, set the next value, then Update.
    ''' </summary>
    Public Property lNextSONum() As Integer Implements IMTACENT.lNextSONum
        Get
            Return RecordBuffer.lNextSONum
        End Get
        Set(ByVal value As Integer)
            ' lNextSONum and lNextPONum are separate values; setting this one leaves lNextPONum
            ' unchanged.
            RecordBuffer.lNextSONum = value
        End Set
    End Property

    ''' <summary>
    ''' Same rule as lNextBatch: read, set the next value, then Update.
    ''' </summary>
    Public Property lNextPONum() As Integer Implements IMTACENT.lNextPONum
        Get
            Return RecordBuffer.lNextPONum
        End Get
        Set(ByVal value As Integer)
            ' Independent of lNextSONum. Each value is read and advanced by its own caller.
            RecordBuffer.lNextPONum = value
        End Set
    End Property

    ''' <summary>
    ''' Same rule as lNextBatch; the Integer limit of 2,147,483,647 applies.
    ''' </summary>
    Public Property lNextRecTrxID() As Integer Implements IMTACENT.lNextRecTrxID
        Get
            Return RecordBuffer.lNextRecTrxID
        End Get
        Set(ByVal value As Integer)
            ' If integer overflow checks are turned off in the project, adding 1 to 2,147,483,647
            ' wraps to -2,147,483,648 instead of throwing, and this setter would store that value
            ' without complaint.
            RecordBuffer.lNextRecTrxID = value
        End Set
    End Property

    ''' <summary>
    ''' Handled like lNextBatch: the stored value changes only when a caller sets it and Update
    ''' succeeds.
    ''' </summary>
    Public Property lNextTrad() As Integer Implements IMTACENT.lNextTrad
        Get
            Return RecordBuffer.lNextTrad
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lNextTrad = value
        End Set
    End Property

    ''' <summary>
    ''' As with lNextBatch, nothing in this class changes it except its own setter.
    ''' </summary>
    Public Property lNextGMV() As Integer Implements IMTACENT.lNextGMV
        Get
            Return RecordBuffer.lNextGMV
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lNextGMV = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing here recalculates it from the file. It holds whatever value was last set and
    ''' written.
    ''' </summary>
    Public Property lQuickJnlCount() As Integer Implements IMTACENT.lQuickJnlCount
        Get
            Return RecordBuffer.lQuickJnlCount
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lQuickJnlCount = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of lLastConvBatch and lLastBackupBatchNo; no ordering among them is kept here.
    ''' </summary>
    Public Property lLastUpgradeBatch() As Integer Implements IMTACENT.lLastUpgradeBatch
        Get
            Return RecordBuffer.lLastUpgradeBatch
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lLastUpgradeBatch = value
        End Set
    End Property

    ''' <summary>
    ''' A Short code with no range check here. iDefVATStd, iDefVATZero, iDefVATExempt,
    ''' iDefVATOScope and the RCSL variants follow the same rule.
    ''' </summary>
    Public Property iDefVATLow() As Short Implements IMTACENT.iDefVATLow
        Get
            Return RecordBuffer.iDefVATLow
        End Get
        Set(ByVal value As Short)
            ' Holds a code only. Nothing here looks it up, so an unknown code is stored and
            ' written as given.
            RecordBuffer.iDefVATLow = value
        End Set
    End Property

    ''' <summary>
    ''' Paired by name with iDefVATLow but stored separately. Setting one does not set the other.
    ''' </summary>
    Public Property iDefVATRCSLLow() As Short Implements IMTACENT.iDefVATRCSLLow
        Get
            Return RecordBuffer.iDefVATRCSLLow
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iDefVATRCSLLow = value
        End Set
    End Property

    ''' <summary>
    ''' An Integer set by callers. Nothing here stamps it with the current date when a batch is
    ''' written.
    ''' </summary>
    Public Property dLastBatchDate() As Integer Implements IMTACENT.dLastBatchDate
        Get
            Return RecordBuffer.dLastBatchDate
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.dLastBatchDate = value
        End Set
    End Property

    ''' <summary>
    ''' Held as an Integer with no lookup here. Zero is stored like any other value.
    ''' </summary>
    Public Property lAccountantID() As Integer Implements IMTACENT.lAccountantID
        Get
            Return RecordBuffer.lAccountantID
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lAccountantID = value
        End Set
    End Property

    ''' <summary>
    ''' An index stored as a Short. Nothing here checks that it refers to an existing bank
    ''' account.
    ''' </summary>
    Public Property iProtxHoldingBankAcctIndex() As Short Implements IMTACENT.iProtxHoldingBankAcctIndex
        Get
            Return RecordBuffer.iProtxHoldingBankAcctIndex
        End Get
        Set(ByVal value As Short)
            ' Negative values are accepted; the Short range is the only limit this property
            ' imposes.
            RecordBuffer.iProtxHoldingBankAcctIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from iDefVATStd. Each of the pair must be set when both should change.
    ''' </summary>
    Public Property iDefVATRCSLStd() As Short Implements IMTACENT.iDefVATRCSLStd
        Get
            Return RecordBuffer.iDefVATRCSLStd
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iDefVATRCSLStd = value
        End Set
    End Property

    ''' <summary>
    ''' Not compared with iDefVATZero or iDefVATExempt, so two of these fields can hold the same
    ''' code.
    ''' </summary>
    Public Property iDefVATStd() As Short Implements IMTACENT.iDefVATStd
        Get
            Return RecordBuffer.iDefVATStd
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iDefVATStd = value
        End Set
    End Property

    ''' <summary>
    ''' A Short code stored as set, with no check against the other default codes.
    ''' </summary>
    Public Property iDefVATZero() As Short Implements IMTACENT.iDefVATZero
        Get
            Return RecordBuffer.iDefVATZero
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iDefVATZero = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of iDefVATZero and iDefVATOScope; each is set on its own.
    ''' </summary>
    Public Property iDefVATExempt() As Short Implements IMTACENT.iDefVATExempt
        Get
            Return RecordBuffer.iDefVATExempt
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iDefVATExempt = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; this class reads no meaning into the code.
    ''' </summary>
    Public Property iDefVATOScope() As Short Implements IMTACENT.iDefVATOScope
        Get
            Return RecordBuffer.iDefVATOScope
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iDefVATOScope = value
        End Set
    End Property

    ''' <summary>
    ''' Single keeps about seven significant digits and holds many decimal fractions only
    ''' approximately; 0.01 is held as roughly 0.0099999998. Allow for that rather than testing
    ''' exact equality against a Decimal amount.
    ''' </summary>
    Public Property sngVATTol() As Single Implements IMTACENT.sngVATTol
        Get
            ' For example, a tolerance set to 0.01 and compared with a difference of exactly 0.01
            ' held as a Double may test as out of tolerance, because the Single widens to about
            ' 0.0099999998.
            Return RecordBuffer.sngVATTol
        End Get
        Set(ByVal value As Single)
            ' A Double assigned here narrows to Single. With Option Strict On that needs an
            ' explicit CSng, and precision beyond about seven digits is lost.
            RecordBuffer.sngVATTol = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a String, so its meaning is fixed by callers. This class does not compare it with
    ''' sShowVAT or sLineVAT.
    ''' </summary>
    Public Property sUseVAT() As String Implements IMTACENT.sUseVAT
        Get
            Return RecordBuffer.sUseVAT
        End Get
        Set(ByVal value As String)
            RecordBuffer.sUseVAT = value
        End Set
    End Property

    ''' <summary>
    ''' Not filled in automatically. A caller that records these details sets it together with
    ''' dLastAudDate before Update.
    ''' </summary>
    Public Property sLastAudWho() As String Implements IMTACENT.sLastAudWho
        Get
            Return RecordBuffer.sLastAudWho
        End Get
        Set(ByVal value As String)
            RecordBuffer.sLastAudWho = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as an Integer with no link to sLastAudWho beyond the caller setting both.
    ''' </summary>
    Public Property dLastAudDate() As Integer Implements IMTACENT.dLastAudDate
        Get
            Return RecordBuffer.dLastAudDate
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.dLastAudDate = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing here keeps lLstAudBegAcct at or below lLstAudEndAcct. The same holds for
    ''' lLstAudBegBatch and lLstAudEndBatch.
    ''' </summary>
    Public Property lLstAudBegAcct() As Integer Implements IMTACENT.lLstAudBegAcct
        Get
            Return RecordBuffer.lLstAudBegAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lLstAudBegAcct = value
        End Set
    End Property

    ''' <summary>
    ''' For example, a begin of 5000 and an end of 1000 are both accepted. Any check that the
    ''' beginning is at most the end lies with the caller.
    ''' </summary>
    Public Property lLstAudEndAcct() As Integer Implements IMTACENT.lLstAudEndAcct
        Get
            Return RecordBuffer.lLstAudEndAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lLstAudEndAcct = value
        End Set
    End Property

    ''' <summary>
    ''' Paired with lLstAudEndBatch. The two are written together only if the caller sets both
    ''' before a single Update.
    ''' </summary>
    Public Property lLstAudBegBatch() As Integer Implements IMTACENT.lLstAudBegBatch
        Get
            Return RecordBuffer.lLstAudBegBatch
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lLstAudBegBatch = value
        End Set
    End Property

    Public Property lLstAudEndBatch() As Integer Implements IMTACENT.lLstAudEndBatch
        Get
            Return RecordBuffer.lLstAudEndBatch
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lLstAudEndBatch = value
        End Set
    End Property

    ''' <summary>
    ''' A String read from the current buffer. Nothing here converts it to a Boolean, so callers
    ''' compare the text themselves.
    ''' </summary>
    Public Property sInvPostStockCost() As String Implements IMTACENT.sInvPostStockCost
        Get
            Return RecordBuffer.sInvPostStockCost
        End Get
        Set(ByVal value As String)
            RecordBuffer.sInvPostStockCost = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given, with Nothing passed through to the record like every other String setter in
    ''' this class.
    ''' </summary>
    Public Property sShowMargin() As String Implements IMTACENT.sShowMargin
        Get
            Return RecordBuffer.sShowMargin
        End Get
        Set(ByVal value As String)
            RecordBuffer.sShowMargin = value
        End Set
    End Property

    ''' <summary>
    ''' Related by name to sInvPrtCWOInfo and sCWODefPmtMethod, but each is read and written
    ''' separately.
    ''' </summary>
    Public Property sCWO() As String Implements IMTACENT.sCWO
        Get
            Return RecordBuffer.sCWO
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCWO = value
        End Set
    End Property

    ''' <summary>
    ''' A String, not one of the Integer account fields, so it cannot be compared numerically with
    ''' lSLAcct without a conversion by the caller.
    ''' </summary>
    Public Property sCashAcc() As String Implements IMTACENT.sCashAcc
        Get
            Return RecordBuffer.sCashAcc
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCashAcc = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sUseVAT and sLineVAT; changing one leaves the others as they were.
    ''' </summary>
    Public Property sShowVAT() As String Implements IMTACENT.sShowVAT
        Get
            Return RecordBuffer.sShowVAT
        End Get
        Set(ByVal value As String)
            RecordBuffer.sShowVAT = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sShowVAT. A caller that changes both sets each before Update.
    ''' </summary>
    Public Property sLineVAT() As String Implements IMTACENT.sLineVAT
        Get
            Return RecordBuffer.sLineVAT
        End Get
        Set(ByVal value As String)
            RecordBuffer.sLineVAT = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a String; this class does not map it to any fixed set of values.
    ''' </summary>
    Public Property sChqTextType() As String Implements IMTACENT.sChqTextType
        Get
            Return RecordBuffer.sChqTextType
        End Get
        Set(ByVal value As String)
            RecordBuffer.sChqTextType = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sCISUseChqWriter. Setting one does not set the other.
    ''' </summary>
    Public Property sUseChqWriter() As String Implements IMTACENT.sUseChqWriter
        Get
            Return RecordBuffer.sUseChqWriter
        End Get
        Set(ByVal value As String)
            RecordBuffer.sUseChqWriter = value
        End Set
    End Property

    ''' <summary>
    ''' One of the mode Strings together with sSLMode, sPLMode and sCBMode. Each is set on its own,
    ''' and no combination is checked here.
    ''' </summary>
    Public Property sNLMode() As String Implements IMTACENT.sNLMode
        Get
            Return RecordBuffer.sNLMode
        End Get
        Set(ByVal value As String)
            RecordBuffer.sNLMode = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sNLMode; nothing here keeps the modes in agreement.
    ''' </summary>
    Public Property sSLMode() As String Implements IMTACENT.sSLMode
        Get
            Return RecordBuffer.sSLMode
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSLMode = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, like the other mode Strings.
    ''' </summary>
    Public Property sPLMode() As String Implements IMTACENT.sPLMode
        Get
            Return RecordBuffer.sPLMode
        End Get
        Set(ByVal value As String)
            RecordBuffer.sPLMode = value
        End Set
    End Property

    ''' <summary>
    ''' Changes only this mode. The other mode Strings are left as they were.
    ''' </summary>
    Public Property sCBMode() As String Implements IMTACENT.sCBMode
        Get
            Return RecordBuffer.sCBMode
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCBMode = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sPOCostingType and sBOCost. None of them is derived from another here.
    ''' </summary>
    Public Property sCostType() As String Implements IMTACENT.sCostType
        Get
            Return RecordBuffer.sCostType
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCostType = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given; this class reads no meaning into the value.
    ''' </summary>
    Public Property sNegBackAlt() As String Implements IMTACENT.sNegBackAlt
        Get
            Return RecordBuffer.sNegBackAlt
        End Get
        Set(ByVal value As String)
            RecordBuffer.sNegBackAlt = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a String like the other settings, with no meaning applied in this class.
    ''' </summary>
    Public Property sIrishSDisc() As String Implements IMTACENT.sIrishSDisc
        Get
            Return RecordBuffer.sIrishSDisc
        End Get
        Set(ByVal value As String)
            RecordBuffer.sIrishSDisc = value
        End Set
    End Property

    ''' <summary>
    ''' Not checked against any list. An unknown value is stored and written as given.
    ''' </summary>
    Public Property sDefSlsp() As String Implements IMTACENT.sDefSlsp
        Get
            Return RecordBuffer.sDefSlsp
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDefSlsp = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sCanConsolidateCompany and dLastConsol. Nothing here keeps them consistent.
    ''' </summary>
    Public Property sConsolidated() As String Implements IMTACENT.sConsolidated
        Get
            Return RecordBuffer.sConsolidated
        End Get
        Set(ByVal value As String)
            RecordBuffer.sConsolidated = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sPOPrtNow. Setting one leaves the other unchanged.
    ''' </summary>
    Public Property sPrtNow() As String Implements IMTACENT.sPrtNow
        Get
            Return RecordBuffer.sPrtNow
        End Get
        Set(ByVal value As String)
            RecordBuffer.sPrtNow = value
        End Set
    End Property

    ''' <summary>
    ''' Passed straight through to the record with no check.
    ''' </summary>
    Public Property sMRP() As String Implements IMTACENT.sMRP
        Get
            Return RecordBuffer.sMRP
        End Get
        Set(ByVal value As String)
            RecordBuffer.sMRP = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; nothing here enforces a market code elsewhere when it is set.
    ''' </summary>
    Public Property sSOForceMarketCode() As String Implements IMTACENT.sSOForceMarketCode
        Get
            Return RecordBuffer.sSOForceMarketCode
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSOForceMarketCode = value
        End Set
    End Property

    ''' <summary>
    ''' A String, while dNLDate is an Integer. Setting this does not change dNLDate.
    ''' </summary>
    Public Property sSetNLDate() As String Implements IMTACENT.sSetNLDate
        Get
            Return RecordBuffer.sSetNLDate
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSetNLDate = value
        End Set
    End Property

    ''' <summary>
    ''' Likewise separate from dSLDate; each is stored independently.
    ''' </summary>
    Public Property sSetSLDate() As String Implements IMTACENT.sSetSLDate
        Get
            Return RecordBuffer.sSetSLDate
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSetSLDate = value
        End Set
    End Property

    ''' <summary>
    ''' Likewise separate from dPLDate; neither is derived from the other.
    ''' </summary>
    Public Property sSetPLDate() As String Implements IMTACENT.sSetPLDate
        Get
            Return RecordBuffer.sSetPLDate
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSetPLDate = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. Like all these settings, it reaches other users only once Update succeeds
    ''' and they load the record again.
    ''' </summary>
    Public Property sShowCueCards() As String Implements IMTACENT.sShowCueCards
        Get
            Return RecordBuffer.sShowCueCards
        End Get
        Set(ByVal value As String)
            RecordBuffer.sShowCueCards = value
        End Set
    End Property

    ''' <summary>
    ''' A change made here takes effect on the file only after Update. Another MTACENT instance has
    ''' its own buffer and sees it only after its own Find.
    ''' </summary>
    Public Property sEnterMovesBetweenFields() As String Implements IMTACENT.sEnterMovesBetweenFields
        Get
            Return RecordBuffer.sEnterMovesBetweenFields
        End Get
        Set(ByVal value As String)
            RecordBuffer.sEnterMovesBetweenFields = value
        End Set
    End Property

    ''' <summary>
    ''' Set separately from sWarnOnEdit and sWarnOnDelete; none of them implies another.
    ''' </summary>
    Public Property sWarnOnSave() As String Implements IMTACENT.sWarnOnSave
        Get
            Return RecordBuffer.sWarnOnSave
        End Get
        Set(ByVal value As String)
            RecordBuffer.sWarnOnSave = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sWarnOnSave and sWarnOnDelete.
    ''' </summary>
    Public Property sWarnOnEdit() As String Implements IMTACENT.sWarnOnEdit
        Get
            Return RecordBuffer.sWarnOnEdit
        End Get
        Set(ByVal value As String)
            RecordBuffer.sWarnOnEdit = value
        End Set
    End Property

    ''' <summary>
    ''' Stored on its own; changing it leaves the other warning Strings unchanged.
    ''' </summary>
    Public Property sWarnOnDelete() As String Implements IMTACENT.sWarnOnDelete
        Get
            Return RecordBuffer.sWarnOnDelete
        End Get
        Set(ByVal value As String)
            RecordBuffer.sWarnOnDelete = value
        End Set
    End Property

    ''' <summary>
    ''' A String, not a count of places. iPriceDecPlaces is the numeric field, and neither affects
    ''' the other here.
    ''' </summary>
    Public Property sShow2DecInSummary() As String Implements IMTACENT.sShow2DecInSummary
        Get
            Return RecordBuffer.sShow2DecInSummary
        End Get
        Set(ByVal value As String)
            RecordBuffer.sShow2DecInSummary = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given, with no check on its value.
    ''' </summary>
    Public Property sQuickReports() As String Implements IMTACENT.sQuickReports
        Get
            Return RecordBuffer.sQuickReports
        End Get
        Set(ByVal value As String)
            RecordBuffer.sQuickReports = value
        End Set
    End Property

    ''' <summary>
    ''' A single value in the record, not indexed by user. Once Update succeeds, anyone who loads
    ''' this record reads the same value.
    ''' </summary>
    Public Property sUserWelcomed() As String Implements IMTACENT.sUserWelcomed
        Get
            Return RecordBuffer.sUserWelcomed
        End Get
        Set(ByVal value As String)
            RecordBuffer.sUserWelcomed = value
        End Set
    End Property

    ''' <summary>
    ''' Setting it does not change sngIR35AllowPerc; the two are stored separately.
    ''' </summary>
    Public Property sUseIR35() As String Implements IMTACENT.sUseIR35
        Get
            Return RecordBuffer.sUseIR35
        End Get
        Set(ByVal value As String)
            RecordBuffer.sUseIR35 = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; this class applies no meaning to the value.
    ''' </summary>
    Public Property sDispLists() As String Implements IMTACENT.sDispLists
        Get
            Return RecordBuffer.sDispLists
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDispLists = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of lRptRefresh, which is an Integer stored separately.
    ''' </summary>
    Public Property sAutoRefresh() As String Implements IMTACENT.sAutoRefresh
        Get
            Return RecordBuffer.sAutoRefresh
        End Get
        Set(ByVal value As String)
            RecordBuffer.sAutoRefresh = value
        End Set
    End Property

    ''' <summary>
    ''' Passed through unchanged in both directions.
    ''' </summary>
    Public Property sDisplayToolBar() As String Implements IMTACENT.sDisplayToolBar
        Get
            Return RecordBuffer.sDisplayToolBar
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDisplayToolBar = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given. Nothing in this class raises or suppresses anything based on it.
    ''' </summary>
    Public Property sEnableSysEvents() As String Implements IMTACENT.sEnableSysEvents
        Get
            Return RecordBuffer.sEnableSysEvents
        End Get
        Set(ByVal value As String)
            RecordBuffer.sEnableSysEvents = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, with Nothing passed through to the record.
    ''' </summary>
    Public Property sShowFullDblEntryInDrillDown() As String Implements IMTACENT.sShowFullDblEntryInDrillDown
        Get
            Return RecordBuffer.sShowFullDblEntryInDrillDown
        End Get
        Set(ByVal value As String)
            RecordBuffer.sShowFullDblEntryInDrillDown = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sDateStyle and sDelim. A caller that combines them reads each one itself.
    ''' </summary>
    Public Property sCentury() As String Implements IMTACENT.sCentury
        Get
            Return RecordBuffer.sCentury
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCentury = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a String, and not applied to the d fields by this class.
    ''' </summary>
    Public Property sDateStyle() As String Implements IMTACENT.sDateStyle
        Get
            Return RecordBuffer.sDateStyle
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDateStyle = value
        End Set
    End Property

    ''' <summary>
    ''' Held as a String; nothing here limits it to one character.
    ''' </summary>
    Public Property sDelim() As String Implements IMTACENT.sDelim
        Get
            Return RecordBuffer.sDelim
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDelim = value
        End Set
    End Property

    ''' <summary>
    ''' Not cross-checked with dFiscalEnd or the dFinPerSt and dFinPerEd arrays.
    ''' </summary>
    Public Property sFinYearType() As String Implements IMTACENT.sFinYearType
        Get
            Return RecordBuffer.sFinYearType
        End Get
        Set(ByVal value As String)
            RecordBuffer.sFinYearType = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, with no check on the value.
    ''' </summary>
    Public Property sPrintHeadType() As String Implements IMTACENT.sPrintHeadType
        Get
            Return RecordBuffer.sPrintHeadType
        End Get
        Set(ByVal value As String)
            RecordBuffer.sPrintHeadType = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given; nothing in this class acts on it.
    ''' </summary>
    Public Property sIsSampleData() As String Implements IMTACENT.sIsSampleData
        Get
            Return RecordBuffer.sIsSampleData
        End Get
        Set(ByVal value As String)
            RecordBuffer.sIsSampleData = value
        End Set
    End Property

    ''' <summary>
    ''' Passed through unchanged.
    ''' </summary>
    Public Property sUsePlus4Tab() As String Implements IMTACENT.sUsePlus4Tab
        Get
            Return RecordBuffer.sUsePlus4Tab
        End Get
        Set(ByVal value As String)
            RecordBuffer.sUsePlus4Tab = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; this class reads no meaning into it.
    ''' </summary>
    Public Property sEnableSounds() As String Implements IMTACENT.sEnableSounds
        Get
            Return RecordBuffer.sEnableSounds
        End Get
        Set(ByVal value As String)
            RecordBuffer.sEnableSounds = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given. Nothing here restricts where anything is exported.
    ''' </summary>
    Public Property sAllowExportToDataFolder() As String Implements IMTACENT.sAllowExportToDataFolder
        Get
            Return RecordBuffer.sAllowExportToDataFolder
        End Get
        Set(ByVal value As String)
            RecordBuffer.sAllowExportToDataFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Stored only. No allocation runs in this class when it is set.
    ''' </summary>
    Public Property sAutoAllocInvPmt() As String Implements IMTACENT.sAutoAllocInvPmt
        Get
            Return RecordBuffer.sAutoAllocInvPmt
        End Get
        Set(ByVal value As String)
            RecordBuffer.sAutoAllocInvPmt = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given, with no currency check here.
    ''' </summary>
    Public Property sIrishBaseCurrency() As String Implements IMTACENT.sIrishBaseCurrency
        Get
            Return RecordBuffer.sIrishBaseCurrency
        End Get
        Set(ByVal value As String)
            RecordBuffer.sIrishBaseCurrency = value
        End Set
    End Property

    ''' <summary>
    ''' Set separately from sIrishBaseCurrency; neither changes the other.
    ''' </summary>
    Public Property sIrishShowAltCurrency() As String Implements IMTACENT.sIrishShowAltCurrency
        Get
            Return RecordBuffer.sIrishShowAltCurrency
        End Get
        Set(ByVal value As String)
            RecordBuffer.sIrishShowAltCurrency = value
        End Set
    End Property

    ''' <summary>
    ''' Only stored here. This class deletes nothing, whatever the value.
    ''' </summary>
    Public Property sAutoDeleteOrdersOnPosting() As String Implements IMTACENT.sAutoDeleteOrdersOnPosting
        Get
            Return RecordBuffer.sAutoDeleteOrdersOnPosting
        End Get
        Set(ByVal value As String)
            RecordBuffer.sAutoDeleteOrdersOnPosting = value
        End Set
    End Property

    ''' <summary>
    ''' Passed through unchanged.
    ''' </summary>
    Public Property sStartFullScreen() As String Implements IMTACENT.sStartFullScreen
        Get
            Return RecordBuffer.sStartFullScreen
        End Get
        Set(ByVal value As String)
            RecordBuffer.sStartFullScreen = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sPOAnaProdCode; each is set on its own.
    ''' </summary>
    Public Property sSOAnaProdCode() As String Implements IMTACENT.sSOAnaProdCode
        Get
            Return RecordBuffer.sSOAnaProdCode
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSOAnaProdCode = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sSOAnaProdCode.
    ''' </summary>
    Public Property sPOAnaProdCode() As String Implements IMTACENT.sPOAnaProdCode
        Get
            Return RecordBuffer.sPOAnaProdCode
        End Get
        Set(ByVal value As String)
            RecordBuffer.sPOAnaProdCode = value
        End Set
    End Property

    ''' <summary>
    ''' Only stored. No automatic action runs in this class when it is set.
    ''' </summary>
    Public Property sAutoFixTB() As String Implements IMTACENT.sAutoFixTB
        Get
            Return RecordBuffer.sAutoFixTB
        End Get
        Set(ByVal value As String)
            RecordBuffer.sAutoFixTB = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from lNextGMV. Setting it does not reset or advance that number.
    ''' </summary>
    Public Property sUseGMV() As String Implements IMTACENT.sUseGMV
        Get
            Return RecordBuffer.sUseGMV
        End Get
        Set(ByVal value As String)
            RecordBuffer.sUseGMV = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, separate from sCostType.
    ''' </summary>
    Public Property sBOCost() As String Implements IMTACENT.sBOCost
        Get
            Return RecordBuffer.sBOCost
        End Get
        Set(ByVal value As String)
            RecordBuffer.sBOCost = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given, separate from sSendXMLasHTML.
    ''' </summary>
    Public Property sXMLOrders() As String Implements IMTACENT.sXMLOrders
        Get
            Return RecordBuffer.sXMLOrders
        End Get
        Set(ByVal value As String)
            RecordBuffer.sXMLOrders = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sXMLOrders. Setting one does not set the other.
    ''' </summary>
    Public Property sSendXMLasHTML() As String Implements IMTACENT.sSendXMLasHTML
        Get
            Return RecordBuffer.sSendXMLasHTML
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSendXMLasHTML = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, with no check.
    ''' </summary>
    Public Property sDiscExt() As String Implements IMTACENT.sDiscExt
        Get
            Return RecordBuffer.sDiscExt
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDiscExt = value
        End Set
    End Property

    ''' <summary>
    ''' Passed through unchanged.
    ''' </summary>
    Public Property sShowDiscProd() As String Implements IMTACENT.sShowDiscProd
        Get
            Return RecordBuffer.sShowDiscProd
        End Get
        Set(ByVal value As String)
            RecordBuffer.sShowDiscProd = value
        End Set
    End Property

    ''' <summary>
    ''' A Short, so at most 32,767. Zero and negative values are not refused here.
    ''' </summary>
    Public Property iSONumCopies() As Short Implements IMTACENT.iSONumCopies
        Get
            ' A caller looping For i = 1 To iSONumCopies runs no iterations when the stored value
            ' is 0 or any negative number.
            Return RecordBuffer.iSONumCopies
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iSONumCopies = value
        End Set
    End Property

    ''' <summary>
    ''' Same range as iSONumCopies, and likewise not refused at zero or below.
    ''' </summary>
    Public Property iPONumCopies() As Short Implements IMTACENT.iPONumCopies
        Get
            ' The same Short range as iSONumCopies; setting one does not set the other.
            Return RecordBuffer.iPONumCopies
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iPONumCopies = value
        End Set
    End Property

    ''' <summary>
    ''' x is passed to the record's array with no bounds check here.
    ''' </summary>
    Public Property sPriceName(ByVal x As Integer) As String Implements IMTACENT.sPriceName
        Get
            ' Element x is independent of sRetailGrossPriceName, which is a single String stored
            ' elsewhere in the record.
            Return RecordBuffer.sPriceName(x)
        End Get
        Set(ByVal value As String)
            ' Writes element x only. The other price names keep their values.
            RecordBuffer.sPriceName(x) = value
        End Set
    End Property

    ''' <summary>
    ''' Not limited here. A caller rounding a Decimal with it must keep it within 0 to 28, the
    ''' range Math.Round accepts for decimals.
    ''' </summary>
    Public Property iPriceDecPlaces() As Short Implements IMTACENT.iPriceDecPlaces
        Get
            ' For example, with 2 stored, Math.Round(12.345D, 2) gives 12.34 under the default
            ' rounding to even, since the tie goes to the even digit.
            Return RecordBuffer.iPriceDecPlaces
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iPriceDecPlaces = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a String with no check against any list of types.
    ''' </summary>
    Public Property sInvDefaultType() As String Implements IMTACENT.sInvDefaultType
        Get
            Return RecordBuffer.sInvDefaultType
        End Get
        Set(ByVal value As String)
            RecordBuffer.sInvDefaultType = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given, with no link to sMultiDisc or sOverallDisc in this class.
    ''' </summary>
    Public Property sInvAllowDisc() As String Implements IMTACENT.sInvAllowDisc
        Get
            Return RecordBuffer.sInvAllowDisc
        End Get
        Set(ByVal value As String)
            RecordBuffer.sInvAllowDisc = value
        End Set
    End Property

    ''' <summary>
    ''' Only stored here. No posting happens in this class when it is set.
    ''' </summary>
    Public Property sInvAutoPost() As String Implements IMTACENT.sInvAutoPost
        Get
            Return RecordBuffer.sInvAutoPost
        End Get
        Set(ByVal value As String)
            RecordBuffer.sInvAutoPost = value
        End Set
    End Property

    ''' <summary>
    ''' Passed through unchanged.
    ''' </summary>
    Public Property sInvPrtBoxes() As String Implements IMTACENT.sInvPrtBoxes
        Get
            Return RecordBuffer.sInvPrtBoxes
        End Get
        Set(ByVal value As String)
            RecordBuffer.sInvPrtBoxes = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sCWO. Setting one leaves the other as it was.
    ''' </summary>
    Public Property sInvPrtCWOInfo() As String Implements IMTACENT.sInvPrtCWOInfo
        Get
            Return RecordBuffer.sInvPrtCWOInfo
        End Get
        Set(ByVal value As String)
            RecordBuffer.sInvPrtCWOInfo = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sInvPrtGoodsItemCodes.
    ''' </summary>
    Public Property sInvPrtServItemCodes() As String Implements IMTACENT.sInvPrtServItemCodes
        Get
            Return RecordBuffer.sInvPrtServItemCodes
        End Get
        Set(ByVal value As String)
            RecordBuffer.sInvPrtServItemCodes = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sInvPrtGoodsVATRates, which has its own setter.
    ''' </summary>
    Public Property sInvPrtServVATRates() As String Implements IMTACENT.sInvPrtServVATRates
        Get
            Return RecordBuffer.sInvPrtServVATRates
        End Get
        Set(ByVal value As String)
            RecordBuffer.sInvPrtServVATRates = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sInvPrtServItemCodes.
    ''' </summary>
    Public Property sInvPrtGoodsItemCodes() As String Implements IMTACENT.sInvPrtGoodsItemCodes
        Get
            Return RecordBuffer.sInvPrtGoodsItemCodes
        End Get
        Set(ByVal value As String)
            RecordBuffer.sInvPrtGoodsItemCodes = value
        End Set
    End Property

    ''' <summary>
    ''' Zero and negative values are not refused here, so a caller dividing by it must guard
    ''' against zero itself.
    ''' </summary>
    Public Property iInvPrtLinesPerPage() As Short Implements IMTACENT.iInvPrtLinesPerPage
        Get
            ' For example, 130 detail lines at 60 per page need (130 + 59) \ 60 = 3 pages. With 0
            ' stored, the same integer division throws DivideByZeroException.
            Return RecordBuffer.iInvPrtLinesPerPage
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iInvPrtLinesPerPage = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sInvPrtServVATRates; each is set on its own.
    ''' </summary>
    Public Property sInvPrtGoodsVATRates() As String Implements IMTACENT.sInvPrtGoodsVATRates
        Get
            Return RecordBuffer.sInvPrtGoodsVATRates
        End Get
        Set(ByVal value As String)
            RecordBuffer.sInvPrtGoodsVATRates = value
        End Set
    End Property

    ''' <summary>
    ''' A String, so a symbol of more than one character is kept as set. It is separate from
    ''' sDisplayCurrencySymbol.
    ''' </summary>
    Public Property sCurrLocalSymbol() As String Implements IMTACENT.sCurrLocalSymbol
        Get
            Return RecordBuffer.sCurrLocalSymbol
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCurrLocalSymbol = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sCurrLocalSymbol and sDocumentCurrencySymbol.
    ''' </summary>
    Public Property sCurrEuroSymbol() As String Implements IMTACENT.sCurrEuroSymbol
        Get
            Return RecordBuffer.sCurrEuroSymbol
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCurrEuroSymbol = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sCurrShowSOOrders() As String Implements IMTACENT.sCurrShowSOOrders
        Get
            Return RecordBuffer.sCurrShowSOOrders
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCurrShowSOOrders = value
        End Set
    End Property

    ''' <summary>
    ''' Passed through unchanged.
    ''' </summary>
    Public Property sCurrShowSLStmt() As String Implements IMTACENT.sCurrShowSLStmt
        Get
            Return RecordBuffer.sCurrShowSLStmt
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCurrShowSLStmt = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given, with no link to the other currency display Strings.
    ''' </summary>
    Public Property sCurrShowPLRemit() As String Implements IMTACENT.sCurrShowPLRemit
        Get
            Return RecordBuffer.sCurrShowPLRemit
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCurrShowPLRemit = value
        End Set
    End Property

    ''' <summary>
    ''' A Short with no range check. Zero and negative values are stored as given.
    ''' </summary>
    Public Property iStmtBBFDays() As Short Implements IMTACENT.iStmtBBFDays
        Get
            Return RecordBuffer.iStmtBBFDays
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iStmtBBFDays = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sSLAgeType and sPLAgeType; each is stored on its own.
    ''' </summary>
    Public Property sStmtAgeType() As String Implements IMTACENT.sStmtAgeType
        Get
            Return RecordBuffer.sStmtAgeType
        End Get
        Set(ByVal value As String)
            RecordBuffer.sStmtAgeType = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given; this class does not parse it.
    ''' </summary>
    Public Property sStmtAgeMonthIdent() As String Implements IMTACENT.sStmtAgeMonthIdent
        Get
            Return RecordBuffer.sStmtAgeMonthIdent
        End Get
        Set(ByVal value As String)
            RecordBuffer.sStmtAgeMonthIdent = value
        End Set
    End Property

    ''' <summary>
    ''' Passed through unchanged.
    ''' </summary>
    Public Property sStmtIncZBalTrx() As String Implements IMTACENT.sStmtIncZBalTrx
        Get
            Return RecordBuffer.sStmtIncZBalTrx
        End Get
        Set(ByVal value As String)
            RecordBuffer.sStmtIncZBalTrx = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sStmtIncCustPmts() As String Implements IMTACENT.sStmtIncCustPmts
        Get
            Return RecordBuffer.sStmtIncCustPmts
        End Get
        Set(ByVal value As String)
            RecordBuffer.sStmtIncCustPmts = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given, with no check.
    ''' </summary>
    Public Property sStmtIncCRBal() As String Implements IMTACENT.sStmtIncCRBal
        Get
            Return RecordBuffer.sStmtIncCRBal
        End Get
        Set(ByVal value As String)
            RecordBuffer.sStmtIncCRBal = value
        End Set
    End Property

    ''' <summary>
    ''' Stored separately from cStmtLowBalAmt. Setting this String leaves the amount unchanged.
    ''' </summary>
    Public Property sStmtExcLowBal() As String Implements IMTACENT.sStmtExcLowBal
        Get
            Return RecordBuffer.sStmtExcLowBal
        End Get
        Set(ByVal value As String)
            RecordBuffer.sStmtExcLowBal = value
        End Set
    End Property

    ''' <summary>
    ''' Passed through unchanged.
    ''' </summary>
    Public Property sStmtShowAsBBF() As String Implements IMTACENT.sStmtShowAsBBF
        Get
            Return RecordBuffer.sStmtShowAsBBF
        End Get
        Set(ByVal value As String)
            RecordBuffer.sStmtShowAsBBF = value
        End Set
    End Property

    ''' <summary>
    ''' Read and written like any other String field; Update writes whatever it holds.
    ''' </summary>
    Public Property sStmtReserved() As String Implements IMTACENT.sStmtReserved
        Get
            Return RecordBuffer.sStmtReserved
        End Get
        Set(ByVal value As String)
            RecordBuffer.sStmtReserved = value
        End Set
    End Property

    ''' <summary>
    ''' MarshalAs Currency applies when this member crosses COM interop. The value then travels
    ''' as a 64-bit integer scaled by 10,000, so it keeps four decimal places within a range of
    ''' about plus or minus 922,337,203,685,477. For example, 12.3456 travels as 123456, and a
    ''' fifth decimal place cannot be carried.
    ''' </summary>
    Public Property cStmtLowBalAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACENT.cStmtLowBalAmt
        Get
            ' Within .NET the Decimal is returned as the record gives it. This getter does no
            ' rounding of its own.
            Return RecordBuffer.cStmtLowBalAmt
        End Get
        Set(ByVal value As Decimal)
            ' A Decimal such as 10.123456 is accepted here; the four-place limit applies only when
            ' the value crosses COM.
            RecordBuffer.cStmtLowBalAmt = value
        End Set
    End Property

    ''' <summary>
    ''' x is passed to the record's array with no bounds check. Each element is a Short, and the
    ''' elements are not kept in any order here.
    ''' </summary>
    Public Property iStmtAgeDays(ByVal x As Integer) As Short Implements IMTACENT.iStmtAgeDays
        Get
            ' For example, elements holding 30, 60 and 90 stay in that order only because a caller
            ' set them so. Setting 60, 30 and 90 is stored just as given.
            Return RecordBuffer.iStmtAgeDays(x)
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iStmtAgeDays(x) = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; separate from sBankRecGroupPmt.
    ''' </summary>
    Public Property sBankRecGroupRec() As String Implements IMTACENT.sBankRecGroupRec
        Get
            Return RecordBuffer.sBankRecGroupRec
        End Get
        Set(ByVal value As String)
            RecordBuffer.sBankRecGroupRec = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sBankRecGroupRec; each is set on its own.
    ''' </summary>
    Public Property sBankRecGroupPmt() As String Implements IMTACENT.sBankRecGroupPmt
        Get
            Return RecordBuffer.sBankRecGroupPmt
        End Get
        Set(ByVal value As String)
            RecordBuffer.sBankRecGroupPmt = value
        End Set
    End Property

    ''' <summary>
    ''' Passed through unchanged.
    ''' </summary>
    Public Property sBankRecAutoSort() As String Implements IMTACENT.sBankRecAutoSort
        Get
            Return RecordBuffer.sBankRecAutoSort
        End Get
        Set(ByVal value As String)
            RecordBuffer.sBankRecAutoSort = value
        End Set
    End Property

    ''' <summary>
    ''' Indexed like the other String arrays, with no bounds check. Values set here are written by
    ''' Update like any other field.
    ''' </summary>
    Public Property sUnused(ByVal x As Integer) As String Implements IMTACENT.sUnused
        Get
            Return RecordBuffer.sUnused(x)
        End Get
        Set(ByVal value As String)
            RecordBuffer.sUnused(x) = value
        End Set
    End Property

    ''' <summary>
    ''' A String, separate from sExplodeAssembly.
    ''' </summary>
    Public Property sAssemblyCost() As String Implements IMTACENT.sAssemblyCost
        Get
            Return RecordBuffer.sAssemblyCost
        End Get
        Set(ByVal value As String)
            RecordBuffer.sAssemblyCost = value
        End Set
    End Property

    ''' <summary>
    ''' Short elements, indexed with no bounds check here.
    ''' </summary>
    Public Property iUnused(ByVal x As Integer) As Short Implements IMTACENT.iUnused
        Get
            Return RecordBuffer.iUnused(x)
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iUnused(x) = value
        End Set
    End Property

    ''' <summary>
    ''' A Single like sngVATTol, with about seven significant digits: 17.5 is held exactly, but
    ''' 0.1 is not.
    ''' </summary>
    Public Property sngIR35AllowPerc() As Single Implements IMTACENT.sngIR35AllowPerc
        Get
            ' For example, 12.3 set here reads back as about 12.3000002 once widened to Double, so
            ' an equality test against 12.3 as a Double fails.
            Return RecordBuffer.sngIR35AllowPerc
        End Get
        Set(ByVal value As Single)
            RecordBuffer.sngIR35AllowPerc = value
        End Set
    End Property

    ''' <summary>
    ''' A Short stored as set, with no range check.
    ''' </summary>
    Public Property iVATReporting() As Short Implements IMTACENT.iVATReporting
        Get
            Return RecordBuffer.iVATReporting
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iVATReporting = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property iODStop() As Short Implements IMTACENT.iODStop
        Get
            Return RecordBuffer.iODStop
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iODStop = value
        End Set
    End Property

    ''' <summary>
    ''' An Integer with no unit or range enforced here. Zero and negative values are stored as
    ''' given.
    ''' </summary>
    Public Property lRptRefresh() As Integer Implements IMTACENT.lRptRefresh
        Get
            Return RecordBuffer.lRptRefresh
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lRptRefresh = value
        End Set
    End Property

    ''' <summary>
    ''' x passes unchecked to the record's array, and each element is a Short.
    ''' </summary>
    Public Property i625Defaults(ByVal x As Integer) As Short Implements IMTACENT.i625Defaults
        Get
            Return RecordBuffer.i625Defaults(x)
        End Get
        Set(ByVal value As Short)
            RecordBuffer.i625Defaults(x) = value
        End Set
    End Property

    ''' <summary>
    ''' A Short stored as set. This class does not count anything or compare against this value.
    ''' </summary>
    Public Property iNumUsers() As Short Implements IMTACENT.iNumUsers
        Get
            Return RecordBuffer.iNumUsers
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iNumUsers = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, with no check here.
    ''' </summary>
    Public Property lSerial() As Integer Implements IMTACENT.lSerial
        Get
            Return RecordBuffer.lSerial
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lSerial = value
        End Set
    End Property

    ''' <summary>
    ''' A String passed through unchanged; this class computes nothing from it.
    ''' </summary>
    Public Property sHashNumx() As String Implements IMTACENT.sHashNumx
        Get
            Return RecordBuffer.sHashNumx
        End Get
        Set(ByVal value As String)
            RecordBuffer.sHashNumx = value
        End Set
    End Property

    ''' <summary>
    ''' An Integer like the other d fields. Nothing here compares it with the current date.
    ''' </summary>
    Public Property dExpires() As Integer Implements IMTACENT.dExpires
        Get
            Return RecordBuffer.dExpires
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.dExpires = value
        End Set
    End Property

    ''' <summary>
    ''' Same Currency marshalling as cStmtLowBalAmt: four decimal places across COM, so 1500.25
    ''' travels as 15002500.
    ''' </summary>
    Public Property cCurTurnOver() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACENT.cCurTurnOver
        Get
            ' This getter does no rounding of its own; the four-place limit applies only across
            ' COM.
            Return RecordBuffer.cCurTurnOver
        End Get
        Set(ByVal value As Decimal)
            RecordBuffer.cCurTurnOver = value
        End Set
    End Property

    ''' <summary>
    ''' Passed through unchanged.
    ''' </summary>
    Public Property sUnlocking() As String Implements IMTACENT.sUnlocking
        Get
            Return RecordBuffer.sUnlocking
        End Get
        Set(ByVal value As String)
            RecordBuffer.sUnlocking = value
        End Set
    End Property

    Public Property sLiName() As String Implements IMTACENT.sLiName
        Get
            Return RecordBuffer.sLiName
        End Get
        Set(ByVal value As String)
            RecordBuffer.sLiName = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sMultiBooks() As String Implements IMTACENT.sMultiBooks
        Get
            Return RecordBuffer.sMultiBooks
        End Get
        Set(ByVal value As String)
            RecordBuffer.sMultiBooks = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given, with no check.
    ''' </summary>
    Public Property sLevel() As String Implements IMTACENT.sLevel
        Get
            Return RecordBuffer.sLevel
        End Get
        Set(ByVal value As String)
            RecordBuffer.sLevel = value
        End Set
    End Property

    ''' <summary>
    ''' Held as a String. Nothing here generates a new value or checks its format.
    ''' </summary>
    Public Property sGUID() As String Implements IMTACENT.sGUID
        Get
            Return RecordBuffer.sGUID
        End Get
        Set(ByVal value As String)
            RecordBuffer.sGUID = value
        End Set
    End Property

    ''' <summary>
    ''' Passed through unchanged.
    ''' </summary>
    Public Property sClientID() As String Implements IMTACENT.sClientID
        Get
            Return RecordBuffer.sClientID
        End Get
        Set(ByVal value As String)
            RecordBuffer.sClientID = value
        End Set
    End Property

    ''' <summary>
    ''' A Short code, separate from the String sCountry; neither is derived from the other here.
    ''' </summary>
    Public Property iCountryCode() As Short Implements IMTACENT.iCountryCode
        Get
            Return RecordBuffer.iCountryCode
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iCountryCode = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; this class does not compare it with sDataVer.
    ''' </summary>
    Public Property sProgVer() As String Implements IMTACENT.sProgVer
        Get
            Return RecordBuffer.sProgVer
        End Get
        Set(ByVal value As String)
            RecordBuffer.sProgVer = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sProgVer, and nothing here checks that the two agree.
    ''' </summary>
    Public Property sDataVer() As String Implements IMTACENT.sDataVer
        Get
            Return RecordBuffer.sDataVer
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDataVer = value
        End Set
    End Property

    ''' <summary>
    ''' Not updated by this class when anything is backed up; only this setter changes it.
    ''' </summary>
    Public Property dLastBackup() As Integer Implements IMTACENT.dLastBackup
        Get
            Return RecordBuffer.dLastBackup
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.dLastBackup = value
        End Set
    End Property

    ''' <summary>
    ''' An Integer stored as set.
    ''' </summary>
    Public Property lCompID() As Integer Implements IMTACENT.lCompID
        Get
            Return RecordBuffer.lCompID
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lCompID = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sConsolidated; nothing here sets it when that String changes.
    ''' </summary>
    Public Property dLastConsol() As Integer Implements IMTACENT.dLastConsol
        Get
            Return RecordBuffer.dLastConsol
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.dLastConsol = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, separate from lLastEuroConvBatch.
    ''' </summary>
    Public Property lLastConvBatch() As Integer Implements IMTACENT.lLastConvBatch
        Get
            Return RecordBuffer.lLastConvBatch
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lLastConvBatch = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of lLastConvBatch.
    ''' </summary>
    Public Property lLastEuroConvBatch() As Integer Implements IMTACENT.lLastEuroConvBatch
        Get
            Return RecordBuffer.lLastEuroConvBatch
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lLastEuroConvBatch = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from lLastEuroConvPONum; each is set on its own.
    ''' </summary>
    Public Property lLastEuroConvSONum() As Integer Implements IMTACENT.lLastEuroConvSONum
        Get
            Return RecordBuffer.lLastEuroConvSONum
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lLastEuroConvSONum = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of lLastEuroConvSONum.
    ''' </summary>
    Public Property lLastEuroConvPONum() As Integer Implements IMTACENT.lLastEuroConvPONum
        Get
            Return RecordBuffer.lLastEuroConvPONum
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lLastEuroConvPONum = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sConsolRePost() As String Implements IMTACENT.sConsolRePost
        Get
            Return RecordBuffer.sConsolRePost
        End Get
        Set(ByVal value As String)
            RecordBuffer.sConsolRePost = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, with no check.
    ''' </summary>
    Public Property sConvertedFrom() As String Implements IMTACENT.sConvertedFrom
        Get
            Return RecordBuffer.sConvertedFrom
        End Get
        Set(ByVal value As String)
            RecordBuffer.sConvertedFrom = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sBackUpFDAuto; each is set on its own.
    ''' </summary>
    Public Property sBackUpHDAuto() As String Implements IMTACENT.sBackUpHDAuto
        Get
            Return RecordBuffer.sBackUpHDAuto
        End Get
        Set(ByVal value As String)
            RecordBuffer.sBackUpHDAuto = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. Nothing here checks that the path exists or ends with a separator.
    ''' </summary>
    Public Property sBackUpHDPath() As String Implements IMTACENT.sBackUpHDPath
        Get
            Return RecordBuffer.sBackUpHDPath
        End Get
        Set(ByVal value As String)
            RecordBuffer.sBackUpHDPath = value
        End Set
    End Property

    ''' <summary>
    ''' Passed through unchanged.
    ''' </summary>
    Public Property sBackUpHDPrompt() As String Implements IMTACENT.sBackUpHDPrompt
        Get
            Return RecordBuffer.sBackUpHDPrompt
        End Get
        Set(ByVal value As String)
            RecordBuffer.sBackUpHDPrompt = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sBackUpFDCompress.
    ''' </summary>
    Public Property sBackUpHDCompress() As String Implements IMTACENT.sBackUpHDCompress
        Get
            Return RecordBuffer.sBackUpHDCompress
        End Get
        Set(ByVal value As String)
            RecordBuffer.sBackUpHDCompress = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sBackUpHDAuto.
    ''' </summary>
    Public Property sBackUpFDAuto() As String Implements IMTACENT.sBackUpFDAuto
        Get
            Return RecordBuffer.sBackUpFDAuto
        End Get
        Set(ByVal value As String)
            RecordBuffer.sBackUpFDAuto = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sFixECVatRet() As String Implements IMTACENT.sFixECVatRet
        Get
            Return RecordBuffer.sFixECVatRet
        End Get
        Set(ByVal value As String)
            RecordBuffer.sFixECVatRet = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; no address is checked in this class.
    ''' </summary>
    Public Property sCheckBlankAddress() As String Implements IMTACENT.sCheckBlankAddress
        Get
            Return RecordBuffer.sCheckBlankAddress
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCheckBlankAddress = value
        End Set
    End Property

    ''' <summary>
    ''' A Short with no range check here.
    ''' </summary>
    Public Property iBackUpFDDays() As Short Implements IMTACENT.iBackUpFDDays
        Get
            Return RecordBuffer.iBackUpFDDays
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iBackUpFDDays = value
        End Set
    End Property

    ''' <summary>
    ''' A String kept as set, with no check that it names an existing drive.
    ''' </summary>
    Public Property sBackUpFDDrive() As String Implements IMTACENT.sBackUpFDDrive
        Get
            Return RecordBuffer.sBackUpFDDrive
        End Get
        Set(ByVal value As String)
            RecordBuffer.sBackUpFDDrive = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sBackUpHDCompress.
    ''' </summary>
    Public Property sBackUpFDCompress() As String Implements IMTACENT.sBackUpFDCompress
        Get
            Return RecordBuffer.sBackUpFDCompress
        End Get
        Set(ByVal value As String)
            RecordBuffer.sBackUpFDCompress = value
        End Set
    End Property

    ''' <summary>
    ''' A Short with no range check. A value outside what callers expect is stored without
    ''' complaint.
    ''' </summary>
    Public Property iFirstDayOfWeek() As Short Implements IMTACENT.iFirstDayOfWeek
        Get
            Return RecordBuffer.iFirstDayOfWeek
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iFirstDayOfWeek = value
        End Set
    End Property

    ''' <summary>
    ''' As with iInvPrtLinesPerPage, a stored 0 is not refused here.
    ''' </summary>
    Public Property iRemPrtLinesPerPage() As Short Implements IMTACENT.iRemPrtLinesPerPage
        Get
            Return RecordBuffer.iRemPrtLinesPerPage
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iRemPrtLinesPerPage = value
        End Set
    End Property

    Public Property sShowDRANOVANForms() As String Implements IMTACENT.sShowDRANOVANForms
        Get
            Return RecordBuffer.sShowDRANOVANForms
        End Get
        Set(ByVal value As String)
            RecordBuffer.sShowDRANOVANForms = value
        End Set
    End Property

    Public Property sShowSageForms() As String Implements IMTACENT.sShowSageForms
        Get
            Return RecordBuffer.sShowSageForms
        End Get
        Set(ByVal value As String)
            RecordBuffer.sShowSageForms = value
        End Set
    End Property

    Public Property sShowIntrastat() As String Implements IMTACENT.sShowIntrastat
        Get
            Return RecordBuffer.sShowIntrastat
        End Get
        Set(ByVal value As String)
            RecordBuffer.sShowIntrastat = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given; nothing here sets it when other fields change.
    ''' </summary>
    Public Property sEuroFieldsSet() As String Implements IMTACENT.sEuroFieldsSet
        Get
            Return RecordBuffer.sEuroFieldsSet
        End Get
        Set(ByVal value As String)
            RecordBuffer.sEuroFieldsSet = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sDefInvContact() As String Implements IMTACENT.sDefInvContact
        Get
            Return RecordBuffer.sDefInvContact
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDefInvContact = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sPLAgeType and sStmtAgeType; each is set on its own.
    ''' </summary>
    Public Property sSLAgeType() As String Implements IMTACENT.sSLAgeType
        Get
            Return RecordBuffer.sSLAgeType
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSLAgeType = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sSLAgeType.
    ''' </summary>
    Public Property sPLAgeType() As String Implements IMTACENT.sPLAgeType
        Get
            Return RecordBuffer.sPLAgeType
        End Get
        Set(ByVal value As String)
            RecordBuffer.sPLAgeType = value
        End Set
    End Property

    ''' <summary>
    ''' Passed through unchanged.
    ''' </summary>
    Public Property sUseOldRecon() As String Implements IMTACENT.sUseOldRecon
        Get
            Return RecordBuffer.sUseOldRecon
        End Get
        Set(ByVal value As String)
            RecordBuffer.sUseOldRecon = value
        End Set
    End Property

    ''' <summary>
    ''' Same rule as lNextBatch: nothing here advances it, and it only changes on the file after
    ''' Update.
    ''' </summary>
    Public Property lNextNoteID() As Integer Implements IMTACENT.lNextNoteID
        Get
            Return RecordBuffer.lNextNoteID
        End Get
        Set(ByVal value As Integer)
            ' Independent of lNextCallID and lNextVarNoteNum. Each number is read and advanced by
            ' its own caller.
            RecordBuffer.lNextNoteID = value
        End Set
    End Property

    ''' <summary>
    ''' Same rule as lNextBatch: nothing here advances it, and it only changes on the file after
    ''' Update.
    ''' </summary>
    Public Property lNextCallID() As Integer Implements IMTACENT.lNextCallID
        Get
            Return RecordBuffer.lNextCallID
        End Get
        Set(ByVal value As Integer)
            ' Setting this leaves lNextNoteID unchanged; the two are stored separately.
            RecordBuffer.lNextCallID = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sStmtPaperType.
    ''' </summary>
    Public Property sInvPaperType() As String Implements IMTACENT.sInvPaperType
        Get
            Return RecordBuffer.sInvPaperType
        End Get
        Set(ByVal value As String)
            RecordBuffer.sInvPaperType = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sInvPaperType and sSuppRemittancePaperType.
    ''' </summary>
    Public Property sStmtPaperType() As String Implements IMTACENT.sStmtPaperType
        Get
            Return RecordBuffer.sStmtPaperType
        End Get
        Set(ByVal value As String)
            RecordBuffer.sStmtPaperType = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sPrtNow; setting one leaves the other unchanged.
    ''' </summary>
    Public Property sPOPrtNow() As String Implements IMTACENT.sPOPrtNow
        Get
            Return RecordBuffer.sPOPrtNow
        End Get
        Set(ByVal value As String)
            RecordBuffer.sPOPrtNow = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sOverallDisc() As String Implements IMTACENT.sOverallDisc
        Get
            Return RecordBuffer.sOverallDisc
        End Get
        Set(ByVal value As String)
            RecordBuffer.sOverallDisc = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sEnableProjectCostingVATSupport; setting this does not set that.
    ''' </summary>
    Public Property sEnableProjectCosting() As String Implements IMTACENT.sEnableProjectCosting
        Get
            Return RecordBuffer.sEnableProjectCosting
        End Get
        Set(ByVal value As String)
            RecordBuffer.sEnableProjectCosting = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sOverallDisc.
    ''' </summary>
    Public Property sMultiDisc() As String Implements IMTACENT.sMultiDisc
        Get
            Return RecordBuffer.sMultiDisc
        End Get
        Set(ByVal value As String)
            RecordBuffer.sMultiDisc = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sODueOperationMode() As String Implements IMTACENT.sODueOperationMode
        Get
            Return RecordBuffer.sODueOperationMode
        End Get
        Set(ByVal value As String)
            RecordBuffer.sODueOperationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, with no check.
    ''' </summary>
    Public Property sODuePrintNoticeOn() As String Implements IMTACENT.sODuePrintNoticeOn
        Get
            Return RecordBuffer.sODuePrintNoticeOn
        End Get
        Set(ByVal value As String)
            RecordBuffer.sODuePrintNoticeOn = value
        End Set
    End Property

    ''' <summary>
    ''' Same Currency marshalling as cStmtLowBalAmt; a value with more than four decimal places
    ''' cannot cross COM intact.
    ''' </summary>
    Public Property cODueMinOSBal() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACENT.cODueMinOSBal
        Get
            ' For example, 99.99 crosses COM as 999900, while 99.99995 cannot be carried exactly.
            Return RecordBuffer.cODueMinOSBal
        End Get
        Set(ByVal value As Decimal)
            RecordBuffer.cODueMinOSBal = value
        End Set
    End Property

    ''' <summary>
    ''' A Short with no range check.
    ''' </summary>
    Public Property iODueDefTerms() As Short Implements IMTACENT.iODueDefTerms
        Get
            Return RecordBuffer.iODueDefTerms
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iODueDefTerms = value
        End Set
    End Property

    ''' <summary>
    ''' A String held as given. Any length limit belongs to MTACENTRecord.
    ''' </summary>
    Public Property sODueNoticeText() As String Implements IMTACENT.sODueNoticeText
        Get
            Return RecordBuffer.sODueNoticeText
        End Get
        Set(ByVal value As String)
            RecordBuffer.sODueNoticeText = value
        End Set
    End Property

    ''' <summary>
    ''' A Single: about seven significant digits, so compare it with a tolerance rather than for
    ''' exact equality.
    ''' </summary>
    Public Property sngMinMargPerc() As Single Implements IMTACENT.sngMinMargPerc
        Get
            ' For example, a stored 12.5 is exact in Single, so a Double comparison with 12.5
            ' holds. A stored 12.3 is not exact, so an equality test against 12.3 fails.
            Return RecordBuffer.sngMinMargPerc
        End Get
        Set(ByVal value As Single)
            RecordBuffer.sngMinMargPerc = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sOpBalDef() As String Implements IMTACENT.sOpBalDef
        Get
            Return RecordBuffer.sOpBalDef
        End Get
        Set(ByVal value As String)
            RecordBuffer.sOpBalDef = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sCostType.
    ''' </summary>
    Public Property sPOCostingType() As String Implements IMTACENT.sPOCostingType
        Get
            Return RecordBuffer.sPOCostingType
        End Get
        Set(ByVal value As String)
            RecordBuffer.sPOCostingType = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sReptDefNoteType() As String Implements IMTACENT.sReptDefNoteType
        Get
            Return RecordBuffer.sReptDefNoteType
        End Get
        Set(ByVal value As String)
            RecordBuffer.sReptDefNoteType = value
        End Set
    End Property

    ''' <summary>
    ''' Passed through unchanged.
    ''' </summary>
    Public Property sIntelliRange() As String Implements IMTACENT.sIntelliRange
        Get
            Return RecordBuffer.sIntelliRange
        End Get
        Set(ByVal value As String)
            RecordBuffer.sIntelliRange = value
        End Set
    End Property

    ''' <summary>
    ''' Setting it does not change sPrintCoRegNo.
    ''' </summary>
    Public Property sCoRegNum() As String Implements IMTACENT.sCoRegNum
        Get
            Return RecordBuffer.sCoRegNum
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCoRegNum = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sPODescPrintMode() As String Implements IMTACENT.sPODescPrintMode
        Get
            Return RecordBuffer.sPODescPrintMode
        End Get
        Set(ByVal value As String)
            RecordBuffer.sPODescPrintMode = value
        End Set
    End Property

    ''' <summary>
    ''' One of several document address Strings, each with its own setter. None of them is copied
    ''' from sEmail.
    ''' </summary>
    Public Property sDocEmailAddrQuo() As String Implements IMTACENT.sDocEmailAddrQuo
        Get
            Return RecordBuffer.sDocEmailAddrQuo
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDocEmailAddrQuo = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of the other sDocEmailAddr fields.
    ''' </summary>
    Public Property sDocEmailAddrPro() As String Implements IMTACENT.sDocEmailAddrPro
        Get
            Return RecordBuffer.sDocEmailAddrPro
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDocEmailAddrPro = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, with no address check.
    ''' </summary>
    Public Property sDocEmailAddrAck() As String Implements IMTACENT.sDocEmailAddrAck
        Get
            Return RecordBuffer.sDocEmailAddrAck
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDocEmailAddrAck = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from the other document addresses.
    ''' </summary>
    Public Property sDocEmailAddrInv() As String Implements IMTACENT.sDocEmailAddrInv
        Get
            Return RecordBuffer.sDocEmailAddrInv
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDocEmailAddrInv = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sDocEmailAddrStm() As String Implements IMTACENT.sDocEmailAddrStm
        Get
            Return RecordBuffer.sDocEmailAddrStm
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDocEmailAddrStm = value
        End Set
    End Property

    ''' <summary>
    ''' Passed through unchanged.
    ''' </summary>
    Public Property sDocEmailAddrPur() As String Implements IMTACENT.sDocEmailAddrPur
        Get
            Return RecordBuffer.sDocEmailAddrPur
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDocEmailAddrPur = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sAutoStockOption() As String Implements IMTACENT.sAutoStockOption
        Get
            Return RecordBuffer.sAutoStockOption
        End Get
        Set(ByVal value As String)
            RecordBuffer.sAutoStockOption = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sAssemblyCost.
    ''' </summary>
    Public Property sExplodeAssembly() As String Implements IMTACENT.sExplodeAssembly
        Get
            Return RecordBuffer.sExplodeAssembly
        End Get
        Set(ByVal value As String)
            RecordBuffer.sExplodeAssembly = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sFixVatECSLDate() As String Implements IMTACENT.sFixVatECSLDate
        Get
            Return RecordBuffer.sFixVatECSLDate
        End Get
        Set(ByVal value As String)
            RecordBuffer.sFixVatECSLDate = value
        End Set
    End Property

    ''' <summary>
    ''' Stored separately from sngMinMargPerc. Setting this String does not change the percentage.
    ''' </summary>
    Public Property sWarnOnLowMargin() As String Implements IMTACENT.sWarnOnLowMargin
        Get
            Return RecordBuffer.sWarnOnLowMargin
        End Get
        Set(ByVal value As String)
            RecordBuffer.sWarnOnLowMargin = value
        End Set
    End Property

    ''' <summary>
    ''' x is passed to the record's array with no bounds check here.
    ''' </summary>
    Public Property sProjAnalDesc(ByVal x As Integer) As String Implements IMTACENT.sProjAnalDesc
        Get
            Return RecordBuffer.sProjAnalDesc(x)
        End Get
        Set(ByVal value As String)
            ' Writes element x only. Other descriptions in the array stay as they were.
            RecordBuffer.sProjAnalDesc(x) = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sEmailDisableResolveName() As String Implements IMTACENT.sEmailDisableResolveName
        Get
            Return RecordBuffer.sEmailDisableResolveName
        End Get
        Set(ByVal value As String)
            RecordBuffer.sEmailDisableResolveName = value
        End Set
    End Property

    ''' <summary>
    ''' Passed through unchanged.
    ''' </summary>
    Public Property sPrintCOPYWatermark() As String Implements IMTACENT.sPrintCOPYWatermark
        Get
            Return RecordBuffer.sPrintCOPYWatermark
        End Get
        Set(ByVal value As String)
            RecordBuffer.sPrintCOPYWatermark = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sAllowPartialShipTextEdit() As String Implements IMTACENT.sAllowPartialShipTextEdit
        Get
            Return RecordBuffer.sAllowPartialShipTextEdit
        End Get
        Set(ByVal value As String)
            RecordBuffer.sAllowPartialShipTextEdit = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sEnableProjectCosting.
    ''' </summary>
    Public Property sEnableProjectCostingVATSupport() As String Implements IMTACENT.sEnableProjectCostingVATSupport
        Get
            Return RecordBuffer.sEnableProjectCostingVATSupport
        End Get
        Set(ByVal value As String)
            RecordBuffer.sEnableProjectCostingVATSupport = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sShowBSDStationery() As String Implements IMTACENT.sShowBSDStationery
        Get
            Return RecordBuffer.sShowBSDStationery
        End Get
        Set(ByVal value As String)
            RecordBuffer.sShowBSDStationery = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sAllowReceivingCompletedPOs.
    ''' </summary>
    Public Property sAllowInvoicingCompletedPOs() As String Implements IMTACENT.sAllowInvoicingCompletedPOs
        Get
            Return RecordBuffer.sAllowInvoicingCompletedPOs
        End Get
        Set(ByVal value As String)
            RecordBuffer.sAllowInvoicingCompletedPOs = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sAllowInvoicingCompletedPOs.
    ''' </summary>
    Public Property sAllowReceivingCompletedPOs() As String Implements IMTACENT.sAllowReceivingCompletedPOs
        Get
            Return RecordBuffer.sAllowReceivingCompletedPOs
        End Get
        Set(ByVal value As String)
            RecordBuffer.sAllowReceivingCompletedPOs = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sPrintFrom611Dest() As String Implements IMTACENT.sPrintFrom611Dest
        Get
            Return RecordBuffer.sPrintFrom611Dest
        End Get
        Set(ByVal value As String)
            RecordBuffer.sPrintFrom611Dest = value
        End Set
    End Property

    ''' <summary>
    ''' A single String, separate from the sPriceName array.
    ''' </summary>
    Public Property sRetailGrossPriceName() As String Implements IMTACENT.sRetailGrossPriceName
        Get
            Return RecordBuffer.sRetailGrossPriceName
        End Get
        Set(ByVal value As String)
            RecordBuffer.sRetailGrossPriceName = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; no URL format check is made here.
    ''' </summary>
    Public Property sRSSFeedURL() As String Implements IMTACENT.sRSSFeedURL
        Get
            Return RecordBuffer.sRSSFeedURL
        End Get
        Set(ByVal value As String)
            RecordBuffer.sRSSFeedURL = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sPLPmtAutoAlloc.
    ''' </summary>
    Public Property sSLRecAutoAlloc() As String Implements IMTACENT.sSLRecAutoAlloc
        Get
            Return RecordBuffer.sSLRecAutoAlloc
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSLRecAutoAlloc = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sSLRecDefaultAllocOption() As String Implements IMTACENT.sSLRecDefaultAllocOption
        Get
            Return RecordBuffer.sSLRecDefaultAllocOption
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSLRecDefaultAllocOption = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sSLRecOnDblClickOption() As String Implements IMTACENT.sSLRecOnDblClickOption
        Get
            Return RecordBuffer.sSLRecOnDblClickOption
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSLRecOnDblClickOption = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sSLRecAutoAlloc, with its own setter.
    ''' </summary>
    Public Property sPLPmtAutoAlloc() As String Implements IMTACENT.sPLPmtAutoAlloc
        Get
            Return RecordBuffer.sPLPmtAutoAlloc
        End Get
        Set(ByVal value As String)
            RecordBuffer.sPLPmtAutoAlloc = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sPLPmtDefaultAllocOption() As String Implements IMTACENT.sPLPmtDefaultAllocOption
        Get
            Return RecordBuffer.sPLPmtDefaultAllocOption
        End Get
        Set(ByVal value As String)
            RecordBuffer.sPLPmtDefaultAllocOption = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sPLPmtOnDblClickOption() As String Implements IMTACENT.sPLPmtOnDblClickOption
        Get
            Return RecordBuffer.sPLPmtOnDblClickOption
        End Get
        Set(ByVal value As String)
            RecordBuffer.sPLPmtOnDblClickOption = value
        End Set
    End Property

    ''' <summary>
    ''' x is passed to the record's array with no bounds check here, as with sProjAnalDesc.
    ''' </summary>
    Public Property sFixedAssetAnalDesc(ByVal x As Integer) As String Implements IMTACENT.sFixedAssetAnalDesc
        Get
            Return RecordBuffer.sFixedAssetAnalDesc(x)
        End Get
        Set(ByVal value As String)
            ' Writes element x only. The other elements of the array are untouched.
            RecordBuffer.sFixedAssetAnalDesc(x) = value
        End Set
    End Property

    Public Property sDRANOVANNav() As String Implements IMTACENT.sDRANOVANNav
        Get
            Return RecordBuffer.sDRANOVANNav
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDRANOVANNav = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; it is not linked to the other CIS fields here.
    ''' </summary>
    Public Property sCISEnabled() As String Implements IMTACENT.sCISEnabled
        Get
            Return RecordBuffer.sCISEnabled
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCISEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sCISCoStatus() As String Implements IMTACENT.sCISCoStatus
        Get
            Return RecordBuffer.sCISCoStatus
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCISCoStatus = value
        End Set
    End Property

    ''' <summary>
    ''' A String, so leading zeros are kept.
    ''' </summary>
    Public Property sCISUTR() As String Implements IMTACENT.sCISUTR
        Get
            Return RecordBuffer.sCISUTR
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCISUTR = value
        End Set
    End Property

    ''' <summary>
    ''' sCISAORef is not built from sCISAORefPt1 to sCISAORefPt3 by this class. A caller that keeps
    ''' them consistent sets all four.
    ''' </summary>
    Public Property sCISAORefPt1() As String Implements IMTACENT.sCISAORefPt1
        Get
            Return RecordBuffer.sCISAORefPt1
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCISAORefPt1 = value
        End Set
    End Property

    ''' <summary>
    ''' Set independently of sCISAORefPt1 and sCISAORefPt3.
    ''' </summary>
    Public Property sCISAORefPt2() As String Implements IMTACENT.sCISAORefPt2
        Get
            Return RecordBuffer.sCISAORefPt2
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCISAORefPt2 = value
        End Set
    End Property

    ''' <summary>
    ''' Set independently of the other parts.
    ''' </summary>
    Public Property sCISAORefPt3() As String Implements IMTACENT.sCISAORefPt3
        Get
            Return RecordBuffer.sCISAORefPt3
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCISAORefPt3 = value
        End Set
    End Property

    ''' <summary>
    ''' Not recomposed from its parts when they change.
    ''' </summary>
    Public Property sCISAORef() As String Implements IMTACENT.sCISAORef
        Get
            Return RecordBuffer.sCISAORef
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCISAORef = value
        End Set
    End Property

    ''' <summary>
    ''' sCISERRef is not built from sCISERRefPt1 and sCISERRefPt2 here. A caller sets all three to
    ''' keep them consistent.
    ''' </summary>
    Public Property sCISERRefPt1() As String Implements IMTACENT.sCISERRefPt1
        Get
            Return RecordBuffer.sCISERRefPt1
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCISERRefPt1 = value
        End Set
    End Property

    ''' <summary>
    ''' Set independently of sCISERRefPt1.
    ''' </summary>
    Public Property sCISERRefPt2() As String Implements IMTACENT.sCISERRefPt2
        Get
            Return RecordBuffer.sCISERRefPt2
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCISERRefPt2 = value
        End Set
    End Property

    ''' <summary>
    ''' Not recomposed from its parts when they change.
    ''' </summary>
    Public Property sCISERRef() As String Implements IMTACENT.sCISERRef
        Get
            Return RecordBuffer.sCISERRef
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCISERRef = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sCISFixUpCent() As String Implements IMTACENT.sCISFixUpCent
        Get
            Return RecordBuffer.sCISFixUpCent
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCISFixUpCent = value
        End Set
    End Property

    ''' <summary>
    ''' Read and written like any other String field.
    ''' </summary>
    Public Property sCISUnused() As String Implements IMTACENT.sCISUnused
        Get
            Return RecordBuffer.sCISUnused
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCISUnused = value
        End Set
    End Property

    ''' <summary>
    ''' An Integer like the l...Acct fields. Nothing here checks that the account exists.
    ''' </summary>
    Public Property lCISNLLiability() As Integer Implements IMTACENT.lCISNLLiability
        Get
            Return RecordBuffer.lCISNLLiability
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lCISNLLiability = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from seVATUserID.
    ''' </summary>
    Public Property sCISeSubUserID() As String Implements IMTACENT.sCISeSubUserID
        Get
            Return RecordBuffer.sCISeSubUserID
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCISeSubUserID = value
        End Set
    End Property

    ''' <summary>
    ''' Passed between the caller and the record exactly as given; this property adds no
    ''' encoding or decoding.
    ''' </summary>
    Public Property sCISeSubPassword() As String Implements IMTACENT.sCISeSubPassword
        Get
            Return RecordBuffer.sCISeSubPassword
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCISeSubPassword = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from seVATForename. This class copies nothing between the two sets of fields.
    ''' </summary>
    Public Property sCISeSubForename() As String Implements IMTACENT.sCISeSubForename
        Get
            Return RecordBuffer.sCISeSubForename
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCISeSubForename = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of seVATSurname.
    ''' </summary>
    Public Property sCISeSubSurname() As String Implements IMTACENT.sCISeSubSurname
        Get
            Return RecordBuffer.sCISeSubSurname
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCISeSubSurname = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sTelNo and seVATTelNo.
    ''' </summary>
    Public Property sCISeSubTelNo() As String Implements IMTACENT.sCISeSubTelNo
        Get
            Return RecordBuffer.sCISeSubTelNo
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCISeSubTelNo = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sEmail and seVATEmail.
    ''' </summary>
    Public Property sCISeSubEmail() As String Implements IMTACENT.sCISeSubEmail
        Get
            Return RecordBuffer.sCISeSubEmail
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCISeSubEmail = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sMappingOn() As String Implements IMTACENT.sMappingOn
        Get
            Return RecordBuffer.sMappingOn
        End Get
        Set(ByVal value As String)
            RecordBuffer.sMappingOn = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, like sRSSFeedURL; no format check is made here.
    ''' </summary>
    Public Property sLocateURL() As String Implements IMTACENT.sLocateURL
        Get
            Return RecordBuffer.sLocateURL
        End Get
        Set(ByVal value As String)
            RecordBuffer.sLocateURL = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, like sRSSFeedURL; no format check is made here.
    ''' </summary>
    Public Property sRouteURL() As String Implements IMTACENT.sRouteURL
        Get
            Return RecordBuffer.sRouteURL
        End Get
        Set(ByVal value As String)
            RecordBuffer.sRouteURL = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of cRCSLDeminimisLimit and the iDefVATRCSL fields; each is set separately.
    ''' </summary>
    Public Property sEnableRCSL() As String Implements IMTACENT.sEnableRCSL
        Get
            Return RecordBuffer.sEnableRCSL
        End Get
        Set(ByVal value As String)
            RecordBuffer.sEnableRCSL = value
        End Set
    End Property

    ''' <summary>
    ''' Same Currency marshalling as cStmtLowBalAmt: four decimal places and a 64-bit scaled
    ''' range across COM.
    ''' </summary>
    Public Property cRCSLDeminimisLimit() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACENT.cRCSLDeminimisLimit
        Get
            ' This getter does no rounding of its own.
            Return RecordBuffer.cRCSLDeminimisLimit
        End Get
        Set(ByVal value As Decimal)
            RecordBuffer.cRCSLDeminimisLimit = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sSO611ShowProdDetails() As String Implements IMTACENT.sSO611ShowProdDetails
        Get
            Return RecordBuffer.sSO611ShowProdDetails
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSO611ShowProdDetails = value
        End Set
    End Property

    Public Property sProtxEnabled() As String Implements IMTACENT.sProtxEnabled
        Get
            Return RecordBuffer.sProtxEnabled
        End Get
        Set(ByVal value As String)
            RecordBuffer.sProtxEnabled = value
        End Set
    End Property

    Public Property sProtxVendorID() As String Implements IMTACENT.sProtxVendorID
        Get
            Return RecordBuffer.sProtxVendorID
        End Get
        Set(ByVal value As String)
            RecordBuffer.sProtxVendorID = value
        End Set
    End Property

    Public Property sProtxEmail() As String Implements IMTACENT.sProtxEmail
        Get
            Return RecordBuffer.sProtxEmail
        End Get
        Set(ByVal value As String)
            RecordBuffer.sProtxEmail = value
        End Set
    End Property

    Public Property sProtxCV2Enabled() As String Implements IMTACENT.sProtxCV2Enabled
        Get
            Return RecordBuffer.sProtxCV2Enabled
        End Get
        Set(ByVal value As String)
            RecordBuffer.sProtxCV2Enabled = value
        End Set
    End Property

    Public Property sProtxCurrency() As String Implements IMTACENT.sProtxCurrency
        Get
            Return RecordBuffer.sProtxCurrency
        End Get
        Set(ByVal value As String)
            RecordBuffer.sProtxCurrency = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sCISeSubUserID; neither is copied from the other.
    ''' </summary>
    Public Property seVATUserID() As String Implements IMTACENT.seVATUserID
        Get
            Return RecordBuffer.seVATUserID
        End Get
        Set(ByVal value As String)
            RecordBuffer.seVATUserID = value
        End Set
    End Property

    ''' <summary>
    ''' Passed between the caller and the record exactly as given; this property adds no
    ''' encoding or decoding.
    ''' </summary>
    Public Property seVATPassword() As String Implements IMTACENT.seVATPassword
        Get
            Return RecordBuffer.seVATPassword
        End Get
        Set(ByVal value As String)
            RecordBuffer.seVATPassword = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sCISeSubForename.
    ''' </summary>
    Public Property seVATForename() As String Implements IMTACENT.seVATForename
        Get
            Return RecordBuffer.seVATForename
        End Get
        Set(ByVal value As String)
            RecordBuffer.seVATForename = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sCISeSubSurname.
    ''' </summary>
    Public Property seVATSurname() As String Implements IMTACENT.seVATSurname
        Get
            Return RecordBuffer.seVATSurname
        End Get
        Set(ByVal value As String)
            RecordBuffer.seVATSurname = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sTelNo.
    ''' </summary>
    Public Property seVATTelNo() As String Implements IMTACENT.seVATTelNo
        Get
            Return RecordBuffer.seVATTelNo
        End Get
        Set(ByVal value As String)
            RecordBuffer.seVATTelNo = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sEmail.
    ''' </summary>
    Public Property seVATEmail() As String Implements IMTACENT.seVATEmail
        Get
            Return RecordBuffer.seVATEmail
        End Get
        Set(ByVal value As String)
            RecordBuffer.seVATEmail = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property seVATBranchNo() As String Implements IMTACENT.seVATBranchNo
        Get
            Return RecordBuffer.seVATBranchNo
        End Get
        Set(ByVal value As String)
            RecordBuffer.seVATBranchNo = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sPostcode, and nothing here keeps the two the same.
    ''' </summary>
    Public Property seVATPostCode() As String Implements IMTACENT.seVATPostCode
        Get
            Return RecordBuffer.seVATPostCode
        End Get
        Set(ByVal value As String)
            RecordBuffer.seVATPostCode = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of iBackupWarningDays.
    ''' </summary>
    Public Property sBackupWarningEnabled() As String Implements IMTACENT.sBackupWarningEnabled
        Get
            Return RecordBuffer.sBackupWarningEnabled
        End Get
        Set(ByVal value As String)
            RecordBuffer.sBackupWarningEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sBackupAutoDocLib() As String Implements IMTACENT.sBackupAutoDocLib
        Get
            Return RecordBuffer.sBackupAutoDocLib
        End Get
        Set(ByVal value As String)
            RecordBuffer.sBackupAutoDocLib = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sUseNewBankAssistant() As String Implements IMTACENT.sUseNewBankAssistant
        Get
            Return RecordBuffer.sUseNewBankAssistant
        End Get
        Set(ByVal value As String)
            RecordBuffer.sUseNewBankAssistant = value
        End Set
    End Property

    ''' <summary>
    ''' A Short stored as set, independent of sBackupWarningEnabled.
    ''' </summary>
    Public Property iBackupWarningDays() As Short Implements IMTACENT.iBackupWarningDays
        Get
            Return RecordBuffer.iBackupWarningDays
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iBackupWarningDays = value
        End Set
    End Property

    ''' <summary>
    ''' A String, so leading zeros are kept.
    ''' </summary>
    Public Property sDUNSNumber() As String Implements IMTACENT.sDUNSNumber
        Get
            Return RecordBuffer.sDUNSNumber
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDUNSNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sUseChqWriter; setting one does not set the other.
    ''' </summary>
    Public Property sCISUseChqWriter() As String Implements IMTACENT.sCISUseChqWriter
        Get
            Return RecordBuffer.sCISUseChqWriter
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCISUseChqWriter = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sShow052DblEntryAdj() As String Implements IMTACENT.sShow052DblEntryAdj
        Get
            Return RecordBuffer.sShow052DblEntryAdj
        End Get
        Set(ByVal value As String)
            RecordBuffer.sShow052DblEntryAdj = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sAddressCompressionMode() As String Implements IMTACENT.sAddressCompressionMode
        Get
            Return RecordBuffer.sAddressCompressionMode
        End Get
        Set(ByVal value As String)
            RecordBuffer.sAddressCompressionMode = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sCWO.
    ''' </summary>
    Public Property sCWODefPmtMethod() As String Implements IMTACENT.sCWODefPmtMethod
        Get
            Return RecordBuffer.sCWODefPmtMethod
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCWODefPmtMethod = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property seVATECSLApplyStrictValidation() As String Implements IMTACENT.seVATECSLApplyStrictValidation
        Get
            Return RecordBuffer.seVATECSLApplyStrictValidation
        End Get
        Set(ByVal value As String)
            RecordBuffer.seVATECSLApplyStrictValidation = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, separate from iVATFlatRateAssets.
    ''' </summary>
    Public Property sVATScheme() As String Implements IMTACENT.sVATScheme
        Get
            Return RecordBuffer.sVATScheme
        End Get
        Set(ByVal value As String)
            RecordBuffer.sVATScheme = value
        End Set
    End Property

    ''' <summary>
    ''' A Short stored as set, independent of sVATScheme.
    ''' </summary>
    Public Property iVATFlatRateAssets() As Short Implements IMTACENT.iVATFlatRateAssets
        Get
            Return RecordBuffer.iVATFlatRateAssets
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iVATFlatRateAssets = value
        End Set
    End Property

    ''' <summary>
    ''' A Short index stored as set. Nothing here checks it against the other bank index fields.
    ''' </summary>
    Public Property iPrimaryBankAccount() As Short Implements IMTACENT.iPrimaryBankAccount
        Get
            Return RecordBuffer.iPrimaryBankAccount
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iPrimaryBankAccount = value
        End Set
    End Property

    ''' <summary>
    ''' Same Currency marshalling as cStmtLowBalAmt; for example, 250.5 travels as 2505000.
    ''' </summary>
    Public Property cVATFlatRateAssetThreshold() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACENT.cVATFlatRateAssetThreshold
        Get
            Return RecordBuffer.cVATFlatRateAssetThreshold
        End Get
        Set(ByVal value As Decimal)
            ' A value with more than four decimal places is accepted here; only COM limits it.
            RecordBuffer.cVATFlatRateAssetThreshold = value
        End Set
    End Property

    ''' <summary>
    ''' x is passed to the record's array with no bounds check, and each element is a Short.
    ''' </summary>
    Public Property iRTDVATRates(ByVal x As Integer) As Short Implements IMTACENT.iRTDVATRates
        Get
            Return RecordBuffer.iRTDVATRates(x)
        End Get
        Set(ByVal value As Short)
            ' Writes element x only.
            RecordBuffer.iRTDVATRates(x) = value
        End Set
    End Property

    Public Property sExcelIntegration() As String Implements IMTACENT.sExcelIntegration
        Get
            Return RecordBuffer.sExcelIntegration
        End Get
        Set(ByVal value As String)
            RecordBuffer.sExcelIntegration = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sCreditStop() As String Implements IMTACENT.sCreditStop
        Get
            Return RecordBuffer.sCreditStop
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCreditStop = value
        End Set
    End Property

    Public Property sDisablePacioliLoginOverride() As String Implements IMTACENT.sDisablePacioliLoginOverride
        Get
            Return RecordBuffer.sDisablePacioliLoginOverride
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDisablePacioliLoginOverride = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sSuppDefValediction.
    ''' </summary>
    Public Property sCustDefValediction() As String Implements IMTACENT.sCustDefValediction
        Get
            Return RecordBuffer.sCustDefValediction
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCustDefValediction = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sCustDefPrice() As String Implements IMTACENT.sCustDefPrice
        Get
            Return RecordBuffer.sCustDefPrice
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCustDefPrice = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sCustDefStatements() As String Implements IMTACENT.sCustDefStatements
        Get
            Return RecordBuffer.sCustDefStatements
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCustDefStatements = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sEnableDynDisc.
    ''' </summary>
    Public Property sCustDefDynamicDiscount() As String Implements IMTACENT.sCustDefDynamicDiscount
        Get
            Return RecordBuffer.sCustDefDynamicDiscount
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCustDefDynamicDiscount = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sSuppDefSendMail.
    ''' </summary>
    Public Property sCustDefSendMail() As String Implements IMTACENT.sCustDefSendMail
        Get
            Return RecordBuffer.sCustDefSendMail
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCustDefSendMail = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sSuppDefInactive.
    ''' </summary>
    Public Property sCustDefInactive() As String Implements IMTACENT.sCustDefInactive
        Get
            Return RecordBuffer.sCustDefInactive
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCustDefInactive = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sSuppDefVATtype.
    ''' </summary>
    Public Property sCustDefVATtype() As String Implements IMTACENT.sCustDefVATtype
        Get
            Return RecordBuffer.sCustDefVATtype
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCustDefVATtype = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sSuppDefRegistered.
    ''' </summary>
    Public Property sCustDefRegistered() As String Implements IMTACENT.sCustDefRegistered
        Get
            Return RecordBuffer.sCustDefRegistered
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCustDefRegistered = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sCustDefValediction.
    ''' </summary>
    Public Property sSuppDefValediction() As String Implements IMTACENT.sSuppDefValediction
        Get
            Return RecordBuffer.sSuppDefValediction
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSuppDefValediction = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sCustDefSendMail.
    ''' </summary>
    Public Property sSuppDefSendMail() As String Implements IMTACENT.sSuppDefSendMail
        Get
            Return RecordBuffer.sSuppDefSendMail
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSuppDefSendMail = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sCustDefInactive.
    ''' </summary>
    Public Property sSuppDefInactive() As String Implements IMTACENT.sSuppDefInactive
        Get
            Return RecordBuffer.sSuppDefInactive
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSuppDefInactive = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sCustDefVATtype.
    ''' </summary>
    Public Property sSuppDefVATtype() As String Implements IMTACENT.sSuppDefVATtype
        Get
            Return RecordBuffer.sSuppDefVATtype
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSuppDefVATtype = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sCustDefRegistered.
    ''' </summary>
    Public Property sSuppDefRegistered() As String Implements IMTACENT.sSuppDefRegistered
        Get
            Return RecordBuffer.sSuppDefRegistered
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSuppDefRegistered = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sSuppDefSubcontractor() As String Implements IMTACENT.sSuppDefSubcontractor
        Get
            Return RecordBuffer.sSuppDefSubcontractor
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSuppDefSubcontractor = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sProdDefType() As String Implements IMTACENT.sProdDefType
        Get
            Return RecordBuffer.sProdDefType
        End Get
        Set(ByVal value As String)
            RecordBuffer.sProdDefType = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sProdDefGoodsService() As String Implements IMTACENT.sProdDefGoodsService
        Get
            Return RecordBuffer.sProdDefGoodsService
        End Get
        Set(ByVal value As String)
            RecordBuffer.sProdDefGoodsService = value
        End Set
    End Property

    ''' <summary>
    ''' A String, separate from the Short iDefVAT fields.
    ''' </summary>
    Public Property sProdDefVATrate() As String Implements IMTACENT.sProdDefVATrate
        Get
            Return RecordBuffer.sProdDefVATrate
        End Get
        Set(ByVal value As String)
            RecordBuffer.sProdDefVATrate = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sProdDefDiscontinued() As String Implements IMTACENT.sProdDefDiscontinued
        Get
            Return RecordBuffer.sProdDefDiscontinued
        End Get
        Set(ByVal value As String)
            RecordBuffer.sProdDefDiscontinued = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sProdDefCommission() As String Implements IMTACENT.sProdDefCommission
        Get
            Return RecordBuffer.sProdDefCommission
        End Get
        Set(ByVal value As String)
            RecordBuffer.sProdDefCommission = value
        End Set
    End Property

    Public Property iCollexBank() As Short Implements IMTACENT.iCollexBank
        Get
            Return RecordBuffer.iCollexBank
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iCollexBank = value
        End Set
    End Property

    ''' <summary>
    ''' Set separately from the sDisplayOn fields. This class makes none of them depend on another.
    ''' </summary>
    Public Property sDisplayPmtInstructions() As String Implements IMTACENT.sDisplayPmtInstructions
        Get
            Return RecordBuffer.sDisplayPmtInstructions
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDisplayPmtInstructions = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sDisplayPmtInstructions.
    ''' </summary>
    Public Property sDisplayOnProformas() As String Implements IMTACENT.sDisplayOnProformas
        Get
            Return RecordBuffer.sDisplayOnProformas
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDisplayOnProformas = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sDisplayOnInvoices() As String Implements IMTACENT.sDisplayOnInvoices
        Get
            Return RecordBuffer.sDisplayOnInvoices
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDisplayOnInvoices = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sDisplayOnStatements() As String Implements IMTACENT.sDisplayOnStatements
        Get
            Return RecordBuffer.sDisplayOnStatements
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDisplayOnStatements = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sEmailDocFormat() As String Implements IMTACENT.sEmailDocFormat
        Get
            Return RecordBuffer.sEmailDocFormat
        End Get
        Set(ByVal value As String)
            RecordBuffer.sEmailDocFormat = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from lTransactionLevel; setting it does not change that Integer.
    ''' </summary>
    Public Property sEnableTransactions() As String Implements IMTACENT.sEnableTransactions
        Get
            Return RecordBuffer.sEnableTransactions
        End Get
        Set(ByVal value As String)
            RecordBuffer.sEnableTransactions = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sPLRememberNLDist.
    ''' </summary>
    Public Property sSLRememberNLDist() As String Implements IMTACENT.sSLRememberNLDist
        Get
            Return RecordBuffer.sSLRememberNLDist
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSLRememberNLDist = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sSLRememberNLDist.
    ''' </summary>
    Public Property sPLRememberNLDist() As String Implements IMTACENT.sPLRememberNLDist
        Get
            Return RecordBuffer.sPLRememberNLDist
        End Get
        Set(ByVal value As String)
            RecordBuffer.sPLRememberNLDist = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sRecycleBinNotes() As String Implements IMTACENT.sRecycleBinNotes
        Get
            Return RecordBuffer.sRecycleBinNotes
        End Get
        Set(ByVal value As String)
            RecordBuffer.sRecycleBinNotes = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sInvPaperType and sStmtPaperType.
    ''' </summary>
    Public Property sSuppRemittancePaperType() As String Implements IMTACENT.sSuppRemittancePaperType
        Get
            Return RecordBuffer.sSuppRemittancePaperType
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSuppRemittancePaperType = value
        End Set
    End Property

    ''' <summary>
    ''' Not mirrored into sSuppDefAlsoCust.
    ''' </summary>
    Public Property sCustDefAlsoSupp() As String Implements IMTACENT.sCustDefAlsoSupp
        Get
            Return RecordBuffer.sCustDefAlsoSupp
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCustDefAlsoSupp = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sSuppDefContactType.
    ''' </summary>
    Public Property sCustDefContactType() As String Implements IMTACENT.sCustDefContactType
        Get
            Return RecordBuffer.sCustDefContactType
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCustDefContactType = value
        End Set
    End Property

    ''' <summary>
    ''' Not mirrored into sCustDefAlsoSupp.
    ''' </summary>
    Public Property sSuppDefAlsoCust() As String Implements IMTACENT.sSuppDefAlsoCust
        Get
            Return RecordBuffer.sSuppDefAlsoCust
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSuppDefAlsoCust = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sCustDefContactType.
    ''' </summary>
    Public Property sSuppDefContactType() As String Implements IMTACENT.sSuppDefContactType
        Get
            Return RecordBuffer.sSuppDefContactType
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSuppDefContactType = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sProdDefIntrastat() As String Implements IMTACENT.sProdDefIntrastat
        Get
            Return RecordBuffer.sProdDefIntrastat
        End Get
        Set(ByVal value As String)
            RecordBuffer.sProdDefIntrastat = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given; nothing here acts on it.
    ''' </summary>
    Public Property sConfigurationRequired() As String Implements IMTACENT.sConfigurationRequired
        Get
            Return RecordBuffer.sConfigurationRequired
        End Get
        Set(ByVal value As String)
            RecordBuffer.sConfigurationRequired = value
        End Set
    End Property

    ''' <summary>
    ''' A Short stored as set.
    ''' </summary>
    Public Property iMultiFormBoxOption() As Short Implements IMTACENT.iMultiFormBoxOption
        Get
            Return RecordBuffer.iMultiFormBoxOption
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iMultiFormBoxOption = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sEnableTransactions.
    ''' </summary>
    Public Property lTransactionLevel() As Integer Implements IMTACENT.lTransactionLevel
        Get
            Return RecordBuffer.lTransactionLevel
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lTransactionLevel = value
        End Set
    End Property

    ''' <summary>
    ''' Stored separately from iPrevProdMinorVer; a caller comparing the pair reads both.
    ''' </summary>
    Public Property iPrevProdMajorVer() As Short Implements IMTACENT.iPrevProdMajorVer
        Get
            Return RecordBuffer.iPrevProdMajorVer
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iPrevProdMajorVer = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of iPrevProdMajorVer.
    ''' </summary>
    Public Property iPrevProdMinorVer() As Short Implements IMTACENT.iPrevProdMinorVer
        Get
            Return RecordBuffer.iPrevProdMinorVer
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iPrevProdMinorVer = value
        End Set
    End Property

    ''' <summary>
    ''' An Integer stored as set.
    ''' </summary>
    Public Property dPrevProdUpgraded() As Integer Implements IMTACENT.dPrevProdUpgraded
        Get
            Return RecordBuffer.dPrevProdUpgraded
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.dPrevProdUpgraded = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sCustomerCaptionPlural.
    ''' </summary>
    Public Property sCustomerCaption() As String Implements IMTACENT.sCustomerCaption
        Get
            Return RecordBuffer.sCustomerCaption
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCustomerCaption = value
        End Set
    End Property

    ''' <summary>
    ''' Not derived from sCustomerCaption; the plural is its own String.
    ''' </summary>
    Public Property sCustomerCaptionPlural() As String Implements IMTACENT.sCustomerCaptionPlural
        Get
            Return RecordBuffer.sCustomerCaptionPlural
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCustomerCaptionPlural = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sSOPrintCollate() As String Implements IMTACENT.sSOPrintCollate
        Get
            Return RecordBuffer.sSOPrintCollate
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSOPrintCollate = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sVATReturnStartWizard() As String Implements IMTACENT.sVATReturnStartWizard
        Get
            Return RecordBuffer.sVATReturnStartWizard
        End Get
        Set(ByVal value As String)
            RecordBuffer.sVATReturnStartWizard = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sVATReturnAllowAdjustments() As String Implements IMTACENT.sVATReturnAllowAdjustments
        Get
            Return RecordBuffer.sVATReturnAllowAdjustments
        End Get
        Set(ByVal value As String)
            RecordBuffer.sVATReturnAllowAdjustments = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sUseQuickLogin() As String Implements IMTACENT.sUseQuickLogin
        Get
            Return RecordBuffer.sUseQuickLogin
        End Get
        Set(ByVal value As String)
            RecordBuffer.sUseQuickLogin = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sCustDefDynamicDiscount.
    ''' </summary>
    Public Property sEnableDynDisc() As String Implements IMTACENT.sEnableDynDisc
        Get
            Return RecordBuffer.sEnableDynDisc
        End Get
        Set(ByVal value As String)
            RecordBuffer.sEnableDynDisc = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sHMRCRegistered() As String Implements IMTACENT.sHMRCRegistered
        Get
            Return RecordBuffer.sHMRCRegistered
        End Get
        Set(ByVal value As String)
            RecordBuffer.sHMRCRegistered = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; no CIS field is changed when it is set.
    ''' </summary>
    Public Property sHMRCsameCIS() As String Implements IMTACENT.sHMRCsameCIS
        Get
            Return RecordBuffer.sHMRCsameCIS
        End Get
        Set(ByVal value As String)
            RecordBuffer.sHMRCsameCIS = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of lBackColour.
    ''' </summary>
    Public Property sUseBackColour() As String Implements IMTACENT.sUseBackColour
        Get
            Return RecordBuffer.sUseBackColour
        End Get
        Set(ByVal value As String)
            RecordBuffer.sUseBackColour = value
        End Set
    End Property

    ''' <summary>
    ''' An Integer stored as set; setting it does not change sUseBackColour.
    ''' </summary>
    Public Property lBackColour() As Integer Implements IMTACENT.lBackColour
        Get
            Return RecordBuffer.lBackColour
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lBackColour = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sSuppDefCashOnlyAcc.
    ''' </summary>
    Public Property sCustDefCashOnlyAcc() As String Implements IMTACENT.sCustDefCashOnlyAcc
        Get
            Return RecordBuffer.sCustDefCashOnlyAcc
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCustDefCashOnlyAcc = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sCustDefCashOnlyAcc.
    ''' </summary>
    Public Property sSuppDefCashOnlyAcc() As String Implements IMTACENT.sSuppDefCashOnlyAcc
        Get
            Return RecordBuffer.sSuppDefCashOnlyAcc
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSuppDefCashOnlyAcc = value
        End Set
    End Property

    ''' <summary>
    ''' A Short, so at most 32,767, with no lower bound here.
    ''' </summary>
    Public Property iSLDefDaysToPay() As Short Implements IMTACENT.iSLDefDaysToPay
        Get
            Return RecordBuffer.iSLDefDaysToPay
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iSLDefDaysToPay = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of iSLDefDaysToPay.
    ''' </summary>
    Public Property iPLDefDaysToPay() As Short Implements IMTACENT.iPLDefDaysToPay
        Get
            Return RecordBuffer.iPLDefDaysToPay
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iPLDefDaysToPay = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, like sRSSFeedURL; no format check is made here.
    ''' </summary>
    Public Property sECBFeedURL() As String Implements IMTACENT.sECBFeedURL
        Get
            Return RecordBuffer.sECBFeedURL
        End Get
        Set(ByVal value As String)
            RecordBuffer.sECBFeedURL = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sPrevProdID() As String Implements IMTACENT.sPrevProdID
        Get
            Return RecordBuffer.sPrevProdID
        End Get
        Set(ByVal value As String)
            RecordBuffer.sPrevProdID = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sAutoCalcBBF() As String Implements IMTACENT.sAutoCalcBBF
        Get
            Return RecordBuffer.sAutoCalcBBF
        End Get
        Set(ByVal value As String)
            RecordBuffer.sAutoCalcBBF = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sCoRegNum; setting it does not change that String.
    ''' </summary>
    Public Property sPrintCoRegNo() As String Implements IMTACENT.sPrintCoRegNo
        Get
            Return RecordBuffer.sPrintCoRegNo
        End Get
        Set(ByVal value As String)
            RecordBuffer.sPrintCoRegNo = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from sCurrLocalSymbol and sCurrEuroSymbol.
    ''' </summary>
    Public Property sDisplayCurrencySymbol() As String Implements IMTACENT.sDisplayCurrencySymbol
        Get
            Return RecordBuffer.sDisplayCurrencySymbol
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDisplayCurrencySymbol = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sDisplayCurrencySymbol.
    ''' </summary>
    Public Property sDocumentCurrencySymbol() As String Implements IMTACENT.sDocumentCurrencySymbol
        Get
            Return RecordBuffer.sDocumentCurrencySymbol
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDocumentCurrencySymbol = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sConsolidated.
    ''' </summary>
    Public Property sCanConsolidateCompany() As String Implements IMTACENT.sCanConsolidateCompany
        Get
            Return RecordBuffer.sCanConsolidateCompany
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCanConsolidateCompany = value
        End Set
    End Property

    ''' <summary>
    ''' Passed between the caller and the record exactly as given; this property adds no
    ''' encoding or decoding.
    ''' </summary>
    Public Property sConsolidationPassword() As String Implements IMTACENT.sConsolidationPassword
        Get
            Return RecordBuffer.sConsolidationPassword
        End Get
        Set(ByVal value As String)
            RecordBuffer.sConsolidationPassword = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sIncludeOnlyOnCheques() As String Implements IMTACENT.sIncludeOnlyOnCheques
        Get
            Return RecordBuffer.sIncludeOnlyOnCheques
        End Get
        Set(ByVal value As String)
            RecordBuffer.sIncludeOnlyOnCheques = value
        End Set
    End Property

    ''' <summary>
    ''' A four-digit year fits in a Short, whose maximum is 32,767. Nothing here checks that the
    ''' value is a year at all.
    ''' </summary>
    Public Property iCompanyYearEstablished() As Short Implements IMTACENT.iCompanyYearEstablished
        Get
            ' For example, 1998 fits, and so do 0 and -5; none of them is refused.
            Return RecordBuffer.iCompanyYearEstablished
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iCompanyYearEstablished = value
        End Set
    End Property

    ''' <summary>
    ''' A Short stored as set.
    ''' </summary>
    Public Property iCompanyStatus() As Short Implements IMTACENT.iCompanyStatus
        Get
            Return RecordBuffer.iCompanyStatus
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iCompanyStatus = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of iCompanyStatus.
    ''' </summary>
    Public Property iCompanyType() As Short Implements IMTACENT.iCompanyType
        Get
            Return RecordBuffer.iCompanyType
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iCompanyType = value
        End Set
    End Property

    ''' <summary>
    ''' Has a String companion, sSOWarningPrintBatchExceeds, with its own setter. Setting this
    ''' Short does not set that String.
    ''' </summary>
    Public Property iSOWarningPrintBatchExceeds() As Short Implements IMTACENT.iSOWarningPrintBatchExceeds
        Get
            Return RecordBuffer.iSOWarningPrintBatchExceeds
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iSOWarningPrintBatchExceeds = value
        End Set
    End Property

    ''' <summary>
    ''' Has a String companion, sPOWarningPrintBatchExceeds, with its own setter. Setting this
    ''' Short does not set that String.
    ''' </summary>
    Public Property iPOWarningPrintBatchExceeds() As Short Implements IMTACENT.iPOWarningPrintBatchExceeds
        Get
            Return RecordBuffer.iPOWarningPrintBatchExceeds
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iPOWarningPrintBatchExceeds = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this String leaves iSOWarningPrintBatchExceeds unchanged.
    ''' </summary>
    Public Property sSOWarningPrintBatchExceeds() As String Implements IMTACENT.sSOWarningPrintBatchExceeds
        Get
            Return RecordBuffer.sSOWarningPrintBatchExceeds
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSOWarningPrintBatchExceeds = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this String leaves iPOWarningPrintBatchExceeds unchanged.
    ''' </summary>
    Public Property sPOWarningPrintBatchExceeds() As String Implements IMTACENT.sPOWarningPrintBatchExceeds
        Get
            Return RecordBuffer.sPOWarningPrintBatchExceeds
        End Get
        Set(ByVal value As String)
            RecordBuffer.sPOWarningPrintBatchExceeds = value
        End Set
    End Property

    ''' <summary>
    ''' Stored on its own, separate from sPLWarningDuplicateRef and sCBWarningDuplicateRef.
    ''' </summary>
    Public Property sSLWarningDuplicateRef() As String Implements IMTACENT.sSLWarningDuplicateRef
        Get
            Return RecordBuffer.sSLWarningDuplicateRef
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSLWarningDuplicateRef = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of the other duplicate reference Strings.
    ''' </summary>
    Public Property sPLWarningDuplicateRef() As String Implements IMTACENT.sPLWarningDuplicateRef
        Get
            Return RecordBuffer.sPLWarningDuplicateRef
        End Get
        Set(ByVal value As String)
            RecordBuffer.sPLWarningDuplicateRef = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sCBWarningDuplicateRef() As String Implements IMTACENT.sCBWarningDuplicateRef
        Get
            Return RecordBuffer.sCBWarningDuplicateRef
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCBWarningDuplicateRef = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from lLatePaymentFeeAcct.
    ''' </summary>
    Public Property sChargeLatePaymentFee() As String Implements IMTACENT.sChargeLatePaymentFee
        Get
            Return RecordBuffer.sChargeLatePaymentFee
        End Get
        Set(ByVal value As String)
            RecordBuffer.sChargeLatePaymentFee = value
        End Set
    End Property

    ''' <summary>
    ''' An unchecked Integer. Setting it does not change sChargeLatePaymentFee.
    ''' </summary>
    Public Property lLatePaymentFeeAcct() As Integer Implements IMTACENT.lLatePaymentFeeAcct
        Get
            Return RecordBuffer.lLatePaymentFeeAcct
        End Get
        Set(ByVal value As Integer)
            RecordBuffer.lLatePaymentFeeAcct = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing here orders the high-risk, medium-risk and follow-up day counts against each
    ''' other; each is stored as set.
    ''' </summary>
    Public Property iCreditControlDaysHighRisk() As Short Implements IMTACENT.iCreditControlDaysHighRisk
        Get
            ' For example, high-risk 10 and medium-risk 30, or the reverse, are both stored. Any
            ' ordering a caller relies on must be checked by that caller.
            Return RecordBuffer.iCreditControlDaysHighRisk
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iCreditControlDaysHighRisk = value
        End Set
    End Property

    ''' <summary>
    ''' A Short stored as set.
    ''' </summary>
    Public Property iCreditControlDaysMediumRisk() As Short Implements IMTACENT.iCreditControlDaysMediumRisk
        Get
            Return RecordBuffer.iCreditControlDaysMediumRisk
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iCreditControlDaysMediumRisk = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of the risk day counts.
    ''' </summary>
    Public Property iCreditControlDaysFollowup() As Short Implements IMTACENT.iCreditControlDaysFollowup
        Get
            Return RecordBuffer.iCreditControlDaysFollowup
        End Get
        Set(ByVal value As Short)
            RecordBuffer.iCreditControlDaysFollowup = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sCreditControlShowInactive() As String Implements IMTACENT.sCreditControlShowInactive
        Get
            Return RecordBuffer.sCreditControlShowInactive
        End Get
        Set(ByVal value As String)
            RecordBuffer.sCreditControlShowInactive = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from the other sDocEmailAddr fields.
    ''' </summary>
    Public Property sDocEmailAddrCCM() As String Implements IMTACENT.sDocEmailAddrCCM
        Get
            Return RecordBuffer.sDocEmailAddrCCM
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDocEmailAddrCCM = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of sDocEmailAddrCCM.
    ''' </summary>
    Public Property sDocEmailAddrRem() As String Implements IMTACENT.sDocEmailAddrRem
        Get
            Return RecordBuffer.sDocEmailAddrRem
        End Get
        Set(ByVal value As String)
            RecordBuffer.sDocEmailAddrRem = value
        End Set
    End Property

    ''' <summary>
    ''' Same rule as lNextBatch: read, set the next value, then Update, with a lock where users
    ''' share the file.
    ''' </summary>
    Public Property lNextVarNoteNum() As Integer Implements IMTACENT.lNextVarNoteNum
        Get
            Return RecordBuffer.lNextVarNoteNum
        End Get
        Set(ByVal value As Integer)
            ' Independent of lNextNoteID; advancing one does not advance the other.
            RecordBuffer.lNextVarNoteNum = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sExtNotesRebuildAttempted() As String Implements IMTACENT.sExtNotesRebuildAttempted
        Get
            Return RecordBuffer.sExtNotesRebuildAttempted
        End Get
        Set(ByVal value As String)
            RecordBuffer.sExtNotesRebuildAttempted = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sSepaActivated() As String Implements IMTACENT.sSepaActivated
        Get
            Return RecordBuffer.sSepaActivated
        End Get
        Set(ByVal value As String)
            RecordBuffer.sSepaActivated = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sUseFCTrnRate() As String Implements IMTACENT.sUseFCTrnRate
        Get
            Return RecordBuffer.sUseFCTrnRate
        End Get
        Set(ByVal value As String)
            RecordBuffer.sUseFCTrnRate = value
        End Set
    End Property

    ''' <summary>
    ''' Held as given.
    ''' </summary>
    Public Property sInvertNonEuroRate() As String Implements IMTACENT.sInvertNonEuroRate
        Get
            Return RecordBuffer.sInvertNonEuroRate
        End Get
        Set(ByVal value As String)
            RecordBuffer.sInvertNonEuroRate = value
        End Set
    End Property

    ''' <summary>
    ''' Read and written like any other String field; Update writes whatever it holds.
    ''' </summary>
    Public Property sUnusedSpace() As String Implements IMTACENT.sUnusedSpace
        Get
            Return RecordBuffer.sUnusedSpace
        End Get
        Set(ByVal value As String)
            RecordBuffer.sUnusedSpace = value
        End Set
    End Property

#End Region

#Region "  File Operations "

    ''' <summary>
    ''' True only when the length the file reports equals the length of the MTACENTRecord
    ''' buffer. False means the file and this record layout differ in size, so field reads and
    ''' writes cannot line up with the stored record. Check this before relying on any property.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTACENT.RecordLengthIsValid
        ' Equal lengths show that the total sizes match. They do not show that the field
        ' layouts match.
        Return _BtrieveFile.Length = RecordBuffer.Length
    End Function

    ''' <summary>
    ''' The Boolean results of Close, ReIndex, the Finds, Update, Insert and Zap carry no
    ''' reason. This returns the file's own error value. Read it straight after the call that
    ''' returned False, before another call on the same file can change it.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTACENT.GetLastError
        ' Not stored in this class, so it is whatever the file reports at the moment of the call.
        Return _BtrieveFile.GetLastError()
    End Function

    ''' <summary>
    ''' The clone is a new MTACENT whose own ISAMFile is never opened here. It carries data
    ''' only, with no file, position or lock. Read its properties, or pass it to
    ''' InsertFromSimilarTable on an open instance. Find, Update, Insert or Zap called on the
    ''' clone alone act on a file that has not been opened.
    ''' </summary>
    Public Function Clone() As IMTACENT Implements IMTACENT.Clone
        ' Creating the clone runs New, which builds a separate ISAMFile. If that constructor
        ' throws, Clone throws too and no copy is made.
        Dim clonedFile As New MTACENT
        ' Copies into the buffer the new instance already has through Data.CopyFrom, instead
        ' of assigning a new RecordBuffer. The clone's RecordBuffer therefore stays the same
        ' object its own ISAMFile holds as Buffer.
        clonedFile.RecordBuffer.Data.CopyFrom(Me.RecordBuffer.Data)
        ' With Option Strict On, passing it to InsertFromSimilarTable needs a cast to MTACENT,
        ' since that parameter is typed as the class.
        Return clonedFile
    End Function

    ''' <summary>
    ''' Reads Crc from RecordBuffer as it is now. It therefore includes property edits not yet
    ''' written, and after a Find or Insert it describes the new buffer rather than the one held
    ''' before.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTACENT.CRC
        ' Read each time from RecordBuffer. This class keeps no earlier value, so a caller
        ' detecting changes keeps its own copy from before the edits.
        Return Me.RecordBuffer.Crc
    End Function

    ''' <summary>
    ''' Read from the file object on each call; this class keeps no name of its own.
    ''' </summary>
    Public ReadOnly Property TableName() As String Implements IMTACENT.TableName
        Get
            Return _BtrieveFile.TableName
        End Get
    End Property

    ''' <summary>
    ''' Counts records as the file reports them. A buffer that has not been inserted adds
    ''' nothing to it.
    ''' </summary>
    Public ReadOnly Property Count() As Integer Implements IMTACENT.Count
        Get
            ' Not cached. Each read asks the file again, so two reads can differ if records are
            ' inserted or zapped in between.
            Return _BtrieveFile.Count
        End Get
    End Property

    ''' <summary>
    ''' This is the file's record length, not RecordBuffer's; RecordLengthIsValid compares the
    ''' two.
    ''' </summary>
    Public ReadOnly Property Length() As Integer Implements IMTACENT.Length
        Get
            ' For example, a file reporting 4096 against a buffer of length 4100 makes
            ' RecordLengthIsValid return False.
            Return _BtrieveFile.Length
        End Get
    End Property

#End Region

#Region " Key Operations "
    ''' <summary>
    ''' Passed straight to the file. RecordBuffer is not repointed, so a Find is needed before
    ''' its properties reflect the file again.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTACENT.ReIndex
        ' This class sets no position here. A later Find that needs a known position should follow
        ' one that sets it, such as FindFirst.
        Return _BtrieveFile.ReIndex()
    End Function
#End Region

#Region "  Base ISAMFile calls "
    ''' <summary>
    ''' DataPath, FileName, OpenMode and TrxID are passed to the file unchanged. RecordBuffer is
    ''' not repointed here, so it stays the buffer taken in New until a Find or Insert replaces
    ''' it.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, _
                        Optional ByVal FileName As String = "", _
                        Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                            Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTACENT.Open
        Dim x As Boolean
        ' Each argument is forwarded in the order given. This class supplies no file name of its
        ' own when the optional default is used.
        x = _BtrieveFile.Open(DataPath, FileName, OpenMode, TrxID)
        ' The Boolean is returned unchanged. The method neither retries nor closes on failure.
        Return x
    End Function

    ''' <summary>
    ''' Returns the file's own result. RecordBuffer is left as it is, so properties can still be
    ''' read after closing, but the Finds, Update and Insert need the file open again.
    ''' </summary>
    Public Function Close() As Boolean Implements IMTACENT.Close
        ' Close does not reset RecordBuffer, so CRC and the getters keep returning the last loaded
        ' data.
        Return _BtrieveFile.Close()
    End Function
#End Region

#Region "  Search Methods "
    ''' <summary>
    ''' Inside this method, sName is the parameter, not the sName property. It is passed to
    ''' SetKeyValues and nothing is read, so a Find must follow to load a record.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sName As String) Implements IMTACENT.SearchByKey0
        ' Only the key values change here. The sName property still shows the last loaded record
        ' until a Find runs.
        _BtrieveFile.SetKeyValues(sName)
    End Sub
    ''' <summary>
    ''' Makes the same call as SearchByKey0, so the two must be kept identical if either
    ''' changes.
    ''' </summary>
    Public Sub SearchByName(ByVal sName As String) Implements IMTACENT.SearchByName
        ' The order needed is SearchByName, then a keyed Find such as FindExact; the Find is what
        ' repoints RecordBuffer.
        _BtrieveFile.SetKeyValues(sName)
    End Sub


#End Region

#Region "  Key Population Methods "
    ''' <summary>
    ''' Calls SetKeyValues with no value, unlike SearchByKey0 and SearchByName, which pass one.
    ''' Nothing is read until a Find runs.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTACENT.PopulateKey0
        ' One order is PopulateKey0, then a Find such as FindFirst. This method itself changes no
        ' property value.
        _BtrieveFile.SetKeyValues()
    End Sub
#End Region

#Region "  Btrieve Lock Find Operations "

    ''' <summary>
    ''' Returns True when the file finds a record whose key is at or below the key last set on
    ''' the file. LockType is passed unchanged, and its default is btrLock.None. Pass a locking
    ''' value when the record read here will be changed and updated while others may write it.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACENT.FindLessOrEqual
        ' x holds the Find's result so the repoint can run before the method returns.
        Dim x As Boolean
        ' The Find runs first and RecordBuffer is then taken from the file again, whether the
        ' Find returned True or False. This keeps RecordBuffer and the file on the same
        ' buffer. A caller that kept the old RecordBuffer, or read properties before the Find,
        ' must read them again. On False the buffer holds whatever the file left in it, so
        ' check the result before trusting any property.
        x = _BtrieveFile.FindLessOrEqual(LockType)
        'Repoint the record buffer 
        Me.RecordBuffer = _BtrieveFile.Buffer
        Return x

    End Function

    ''' <summary>
    ''' Strictly below the key last set on the file, unlike FindLessOrEqual. It uses the same
    ''' repoint rule and the same LockType default.
    ''' </summary>
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACENT.FindLessThan
        ' Same three steps as FindLessOrEqual: call the file, repoint RecordBuffer, return the
        ' result.
        Dim x As Boolean
        x = _BtrieveFile.FindLessThan(LockType)
        'Repoint the record buffer 
        Me.RecordBuffer = _BtrieveFile.Buffer
        Return x

    End Function

    ''' <summary>
    ''' Goes to the last record in key order, whatever key was set. RecordBuffer is repointed
    ''' afterwards, as with every Find.
    ''' </summary>
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACENT.FindLast
        Dim x As Boolean
        ' One way to walk backwards is FindLast, then FindPrevious until it returns False. Each
        ' True result leaves RecordBuffer on the next earlier record.
        x = _BtrieveFile.FindLast(LockType)
        'Repoint the record buffer 
        Me.RecordBuffer = _BtrieveFile.Buffer
        Return x

    End Function

    ''' <summary>
    ''' Steps back from the record the file is positioned on, so an earlier successful Find must
    ''' have set that position.
    ''' </summary>
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACENT.FindPrevious
        Dim x As Boolean
        x = _BtrieveFile.FindPrevious(LockType)
        'Repoint the record buffer 
        Me.RecordBuffer = _BtrieveFile.Buffer
        Return x

    End Function

    ''' <summary>
    ''' True only when a record's key equals the key last set on the file. On False,
    ''' RecordBuffer still holds whatever the file left, not the record looked for.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACENT.FindExact
        Dim x As Boolean
        ' For example, after SearchByKey0 with a name, this returns True only if a stored record's
        ' key matches exactly. Leaving LockType as btrLock.None reads without asking for a lock.
        x = _BtrieveFile.FindExact(LockType)
        'Repoint the record buffer 
        Me.RecordBuffer = _BtrieveFile.Buffer
        Return x

    End Function

    ''' <summary>
    ''' Steps forward from the record the file is positioned on, so an earlier successful Find
    ''' must have set that position.
    ''' </summary>
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACENT.FindNext
        Dim x As Boolean
        ' One way to walk forwards is FindFirst, then FindNext until it returns False. Read
        ' properties after each True result, since each call repoints RecordBuffer.
        x = _BtrieveFile.FindNext(LockType)
        'Repoint the record buffer 
        Me.RecordBuffer = _BtrieveFile.Buffer
        Return x

    End Function

    ''' <summary>
    ''' Goes to the first record in key order, whatever key was set. RecordBuffer is repointed
    ''' afterwards, as with every Find.
    ''' </summary>
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACENT.FindFirst
        Dim x As Boolean
        ' Ignores any key set by SearchByKey0 or SearchByName. A later FindNext continues from the
        ' record found here.
        x = _BtrieveFile.FindFirst(LockType)
        'Repoint the record buffer 
        Me.RecordBuffer = _BtrieveFile.Buffer
        Return x

    End Function

    ''' <summary>
    ''' Follows the same repoint rule as the other Finds; read properties only after checking
    ''' the result.
    ''' </summary>
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACENT.FindNearest
        Dim x As Boolean
        ' Read the properties after a True result to see which record was loaded.
        x = _BtrieveFile.FindNearest(LockType)
        'Repoint the record buffer 
        Me.RecordBuffer = _BtrieveFile.Buffer
        Return x

    End Function

#End Region

#Region "  Btrieve Update Insert Methods "
    ''' <summary>
    ''' Btrieve updates the record at the file's current position, so a successful Find must
    ''' come before this. The data written is RecordBuffer as edited through the properties.
    ''' RecordBuffer is not repointed here, so references to it stay the same object.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTACENT.Update
        ' RecordBuffer is not repointed here, so a False result leaves the edits in place. The
        ' caller can check GetLastError and call Update again without setting the values again.
        Return _BtrieveFile.Update()
    End Function

    ''' <summary>
    ''' Goes through InsertFromSimilarTable with this instance as the source, so the data
    ''' inserted is this instance's current buffer. Afterwards RecordBuffer is taken from the
    ''' file again, just as after a Find, so any reference to the old buffer held elsewhere may
    ''' no longer be the one the file uses.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTACENT.Insert
        ' Passing Me makes Table.RecordBuffer this instance's own buffer, so its current edits are
        ' what get cloned into the file.
        Return InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' Table must not be Nothing, or reading Table.RecordBuffer throws NullReferenceException.
    ''' Only Table's buffer is read, so Table need not be open; a Clone of an open instance can
    ''' be passed. When Table is another instance, this instance's own unsaved edits are not
    ''' inserted, and RecordBuffer stops pointing at them after the insert.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTACENT) As Boolean Implements IMTACENT.InsertFromSimilarTable
        Dim x As Boolean
        ' The file receives the result of Table.RecordBuffer.Clone(), not Table.RecordBuffer.
        ' This step must come before Insert, because Insert takes no data argument and works
        ' from the buffer the file holds at that moment.
        Me._BtrieveFile.SetDataBuffer(Table.RecordBuffer.Clone())
        ' On False nothing tells the caller why; GetLastError gives the file's own error
        ' value. The repoint that follows runs either way.
        x = _BtrieveFile.Insert()
        'Repoint the record buffer 
        Me.RecordBuffer = _BtrieveFile.Buffer
        ' x is returned after the repoint, so the caller gets the result and the new buffer
        ' together.
        Return x
    End Function

#End Region

#Region "  Btrieve Zap "
    ''' <summary>
    ''' Passed straight to the file. RecordBuffer is not repointed, so the properties still show
    ''' the buffer as it was before; use a Find to read the file afterwards.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTACENT.Zap
        ' Returns the file's result unchanged. Count read afterwards asks the file again and
        ' reflects the Zap, while the properties do not until a Find runs.
        Return _BtrieveFile.Zap()
    End Function
#End Region

End Class
