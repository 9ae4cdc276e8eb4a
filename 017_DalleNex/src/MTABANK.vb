' Wraps a baseMTABANK record handle behind the IMTABANK interface, so callers work with
' bank-account records through one object instead of the base class. Each field property reads or
' writes the cTABANK definition held in _tableDef. That definition is taken from the base at
' construction and taken again after every Find and every insert, so the properties follow the
' record the base last produced. Key searches, Open, Close, Update, ReIndex and Zap pass straight
' through to the base. Clone copies only the record buffer into a separately built wrapper.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports DalleNex.DRANOVANConstants
Imports Btrieve

Public Class MTABANK
    Implements IMTABANK

    ''' <summary>
    ''' Base record handle that performs every file operation for this wrapper; each instance builds
    ''' its own in the constructor, and it is private, so only the forwarding members below reach
    ''' it.
    ''' </summary>
    Private _mtabank As baseMTABANK
    ''' <summary>
    ''' Friend rather than Private so that Clone and InsertFromSimilarTable can reach the definition
    ''' of another MTABANK instance. It has to track the base's current _tableDef, otherwise the
    ''' properties would show a record the base no longer holds.
    ''' </summary>
    Friend _tableDef As cTABANK

    ''' <summary>
    ''' If building the base fails, the exception is rethrown to the caller, so no half-built
    ''' wrapper with an empty _tableDef is ever returned.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Try
            _mtabank = New baseMTABANK
            ' Taking the base's definition here lets the field properties work before any Find has
            ' run, for example to fill in a new record for Insert.
            _tableDef = _mtabank._tableDef
        Catch ex As Exception
            Throw ex

        End Try

    End Sub

    '===================================================================================
    '     PUBLIC Properties
    '===================================================================================
    Public Property iNum() As Short Implements IMTABANK.iNum
        Get
            ' This property and all the ones after it only read or write the matching _tableDef
            ' field. Nothing is validated, padded or trimmed here, so lengths and formats are
            ' whatever cTABANK applies.
            Return _tableDef.iNum
        End Get
        Set(ByVal value As Short)
            _tableDef.iNum = value
        End Set
    End Property

    Public Property sIsActive() As String Implements IMTABANK.sIsActive
        Get
            Return _tableDef.sIsActive
        End Get
        Set(ByVal value As String)
            _tableDef.sIsActive = value
        End Set
    End Property

    Public Property sEBanking() As String Implements IMTABANK.sEBanking
        Get
            Return _tableDef.sEBanking
        End Get
        Set(ByVal value As String)
            _tableDef.sEBanking = value
        End Set
    End Property

    ''' <summary>
    ''' lNLAcct and sNLDept are the two values that SearchByKey1 and SearchByNLAcctNLDept take as
    ''' their key.
    ''' </summary>
    Public Property lNLAcct() As Integer Implements IMTABANK.lNLAcct
        Get
            Return _tableDef.lNLAcct
        End Get
        Set(ByVal value As Integer)
            _tableDef.lNLAcct = value
        End Set
    End Property

    Public Property sNLDept() As String Implements IMTABANK.sNLDept
        Get
            Return _tableDef.sNLDept
        End Get
        Set(ByVal value As String)
            _tableDef.sNLDept = value
        End Set
    End Property

    Public Property sDesc() As String Implements IMTABANK.sDesc
        Get
            Return _tableDef.sDesc
        End Get
        Set(ByVal value As String)
            _tableDef.sDesc = value
        End Set
    End Property

    Public Property sReconciled() As String Implements IMTABANK.sReconciled
        Get
            Return _tableDef.sReconciled
        End Get
        Set(ByVal value As String)
            _tableDef.sReconciled = value
        End Set
    End Property

    ''' <summary>
    ''' dLastRecon is held as an Integer and not as a Date; its encoding is whatever cTABANK stores.
    ''' </summary>
    Public Property dLastRecon() As Integer Implements IMTABANK.dLastRecon
        Get
            Return _tableDef.dLastRecon
        End Get
        Set(ByVal value As Integer)
            _tableDef.dLastRecon = value
        End Set
    End Property

    Public Property iBankAcctType() As Short Implements IMTABANK.iBankAcctType
        Get
            Return _tableDef.iBankAcctType
        End Get
        Set(ByVal value As Short)
            _tableDef.iBankAcctType = value
        End Set
    End Property

    Public Property sSortCode() As String Implements IMTABANK.sSortCode
        Get
            Return _tableDef.sSortCode
        End Get
        Set(ByVal value As String)
            _tableDef.sSortCode = value
        End Set
    End Property

    Public Property sAcctNumber() As String Implements IMTABANK.sAcctNumber
        Get
            Return _tableDef.sAcctNumber
        End Get
        Set(ByVal value As String)
            _tableDef.sAcctNumber = value
        End Set
    End Property

    Public Property lLastChq() As Integer Implements IMTABANK.lLastChq
        Get
            Return _tableDef.lLastChq
        End Get
        Set(ByVal value As Integer)
            _tableDef.lLastChq = value
        End Set
    End Property

    Public Property sBACSNum() As String Implements IMTABANK.sBACSNum
        Get
            Return _tableDef.sBACSNum
        End Get
        Set(ByVal value As String)
            _tableDef.sBACSNum = value
        End Set
    End Property

    Public Property sAccountName() As String Implements IMTABANK.sAccountName
        Get
            Return _tableDef.sAccountName
        End Get
        Set(ByVal value As String)
            _tableDef.sAccountName = value
        End Set
    End Property

    Public Property sBankName() As String Implements IMTABANK.sBankName
        Get
            Return _tableDef.sBankName
        End Get
        Set(ByVal value As String)
            _tableDef.sBankName = value
        End Set
    End Property

    ''' <summary>
    ''' The index x goes to cTABANK unchanged and is not checked here, so what happens with an
    ''' out-of-range index depends entirely on the definition's sAddress.
    ''' </summary>
    Public Property sAddress(ByVal x As Integer) As String Implements IMTABANK.sAddress
        Get
            Return _tableDef.sAddress(x)

        End Get
        Set(ByVal Value As String)
            _tableDef.sAddress(x) = Value

        End Set
    End Property

    Public Property sPostcode() As String Implements IMTABANK.sPostcode
        Get
            Return _tableDef.sPostcode
        End Get
        Set(ByVal value As String)
            _tableDef.sPostcode = value
        End Set
    End Property

    Public Property sContact() As String Implements IMTABANK.sContact
        Get
            Return _tableDef.sContact
        End Get
        Set(ByVal value As String)
            _tableDef.sContact = value
        End Set
    End Property

    Public Property sTelNo() As String Implements IMTABANK.sTelNo
        Get
            Return _tableDef.sTelNo
        End Get
        Set(ByVal value As String)
            _tableDef.sTelNo = value
        End Set
    End Property

    Public Property sEBankingModule() As String Implements IMTABANK.sEBankingModule
        Get
            Return _tableDef.sEBankingModule
        End Get
        Set(ByVal value As String)
            _tableDef.sEBankingModule = value
        End Set
    End Property

    Public Property sNotes() As String Implements IMTABANK.sNotes
        Get
            Return _tableDef.sNotes
        End Get
        Set(ByVal value As String)
            _tableDef.sNotes = value
        End Set
    End Property

    ''' <summary>
    ''' MarshalAs Currency on both the getter's result and the setter's value makes COM callers
    ''' exchange this Decimal as an OLE Currency. That type is a 64-bit integer scaled by 10,000, so
    ''' only four decimal places survive the trip; 12.34567 reaches such a caller as 12.3457.
    ''' </summary>
    Public Property cStmtBalance() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTABANK.cStmtBalance
        Get
            Return _tableDef.cStmtBalance
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            _tableDef.cStmtBalance = value
        End Set
    End Property

    Public Property sIBAN() As String Implements IMTABANK.sIBAN
        Get
            Return _tableDef.sIBAN
        End Get
        Set(ByVal value As String)
            _tableDef.sIBAN = value
        End Set
    End Property

    Public Property sBIC() As String Implements IMTABANK.sBIC
        Get
            Return _tableDef.sBIC
        End Get
        Set(ByVal value As String)
            _tableDef.sBIC = value
        End Set
    End Property

    Public Property sSepaIbanGenerated() As String Implements IMTABANK.sSepaIbanGenerated
        Get
            Return _tableDef.sSepaIbanGenerated
        End Get
        Set(ByVal value As String)
            _tableDef.sSepaIbanGenerated = value
        End Set
    End Property

    '===================================================================================
    '     PUBLIC Functions
    '===================================================================================
    Public Function RecordLengthIsValid() As Boolean Implements IMTABANK.RecordLengthIsValid
        ' Returns True only when the length the base reports equals the definition's RecLen. For
        ' example, 512 against 512 gives True and 510 against 512 gives False, which lets a caller
        ' catch a layout mismatch before trusting any field.
        RecordLengthIsValid = _mtabank.Length = _tableDef.RecLen
    End Function

    Public Function GetLastError() As Integer Implements IMTABANK.GetLastError
        ' Passes on the base's last error code unchanged; nothing in this class sets or clears it.
        GetLastError = _mtabank.GetLastError

    End Function

    Public Function Clone() As IMTABANK Implements IMTABANK.Clone
        ' Builds a completely new wrapper with its own base object, then copies only this record's
        ' buffer into the new definition. Open is not called here, so the clone carries the field
        ' values but none of this instance's open-file state.
        Dim newClone As New MTABANK
        newClone._tableDef._buffer.CopyFrom(_tableDef._buffer)
        Return newClone

    End Function

    Public Function CRC() As Integer Implements IMTABANK.CRC

        ' The CRC comes from the current _tableDef, so it covers whichever record the last Find or
        ' insert left there, along with any property writes made since.
        Return _tableDef.GetCRC
    End Function

    '===================================================================================
    '     BaseClass Properties that can be called
    '===================================================================================
    Public ReadOnly Property TableName() As String Implements IMTABANK.TableName
        Get
            ' TableName, Count and Length are read from the base each time; nothing is cached in
            ' this class.
            Return _mtabank.TableName

        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTABANK.Count
        Get
            Return _mtabank.Count

        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTABANK.Length
        Get
            Return _mtabank.Length

        End Get
    End Property

    '===================================================================================
    '     BaseClass Functions that can be called
    '===================================================================================
    Public Function ReIndex() As Boolean Implements IMTABANK.ReIndex
        Return _mtabank.ReIndex()

    End Function

    ''' <summary>
    ''' Every option passes to the base unchanged. By default FileName is empty, OpenMode is
    ''' btrOpen.Normal and TrxID is eTrxNone; how an empty FileName is resolved is up to the base.
    ''' </summary>
    Public Function Open(ByVal DataPath As String,
                        Optional ByVal FileName As String = "",
                        Optional ByVal OpenMode As DRANOVANConstants.btrOpen = btrOpen.Normal,
                        Optional ByVal TrxID As DRANOVANConstants.eTrxIDs = DRANOVANConstants.eTrxIDs.eTrxNone) As Boolean Implements IMTABANK.Open
        Return _mtabank.Open(DataPath, FileName, OpenMode, TrxID)

    End Function

    Public Function Close() As Boolean Implements IMTABANK.Close
        Return _mtabank.Close()

    End Function

    ''' <summary>
    ''' Passes the key value to the base and returns nothing. Unlike the Find methods, it does not
    ''' take _tableDef again afterwards.
    ''' </summary>
    Public Sub SearchByKey0(ByVal iNum As Short) Implements IMTABANK.SearchByKey0
        _mtabank.SearchByKey0(iNum)

    End Sub

    ''' <summary>
    ''' Makes exactly the same base call as SearchByKey0, under a name that spells out the key
    ''' field.
    ''' </summary>
    Public Sub SearchByNum(ByVal iNum As Short) Implements IMTABANK.SearchByNum
        _mtabank.SearchByKey0(iNum)

    End Sub

    ''' <summary>
    ''' Calls the base's SearchByKey0 overload that takes no arguments, instead of passing an
    ''' explicit key value.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTABANK.PopulateKey0
        _mtabank.SearchByKey0()

    End Sub

    Public Sub SearchByKey1(ByVal lNLAcct As Integer, ByVal sNLDept As String) Implements IMTABANK.SearchByKey1
        ' The account goes first and the department second, the same order as SearchByKey1's own
        ' parameters.
        _mtabank.SearchByKey1(lNLAcct, sNLDept)

    End Sub

    Public Sub SearchByNLAcctNLDept(ByVal lNLAcct As Integer, ByVal sNLDept As String) Implements IMTABANK.SearchByNLAcctNLDept
        _mtabank.SearchByKey1(lNLAcct, sNLDept)

    End Sub

    ''' <summary>
    ''' Uses the base's SearchByKey1 overload that takes no arguments, mirroring PopulateKey0 for
    ''' the second key.
    ''' </summary>
    Public Sub PopulateKey1() Implements IMTABANK.PopulateKey1
        _mtabank.SearchByKey1()

    End Sub

    ''' <summary>
    ''' LockType defaults to btrLock.None, so a caller that omits it gets no lock request.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABANK.FindLessOrEqual
        FindLessOrEqual = _mtabank.FindLessOrEqual(LockType)
        ' Taking _tableDef again from the base means the properties read the record the base now
        ' holds. Without this line they would keep pointing at the previous definition if the base
        ' replaced it during the find.
        _tableDef = _mtabank._tableDef

    End Function

    Public Function FindLessThan(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABANK.FindLessThan
        ' Same pattern as FindLessOrEqual: the base's Boolean result is returned as is, and then
        ' the definition is taken again.
        FindLessThan = _mtabank.FindLessThan(LockType)
        _tableDef = _mtabank._tableDef

    End Function

    Public Function FindLast(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABANK.FindLast
        ' The result comes from the base, and _tableDef is refreshed afterwards whether or not the
        ' find succeeded.
        FindLast = _mtabank.FindLast(LockType)
        _tableDef = _mtabank._tableDef

    End Function

    Public Function FindPrevious(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABANK.FindPrevious
        ' Also refreshes _tableDef after the base call, so stepping backwards keeps the properties
        ' in line with the base record.
        FindPrevious = _mtabank.FindPrevious(LockType)
        _tableDef = _mtabank._tableDef

    End Function

    Public Function FindExact(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABANK.FindExact
        ' The lock type passes through unchanged; the record match itself is decided by the base.
        FindExact = _mtabank.FindExact(LockType)
        _tableDef = _mtabank._tableDef

    End Function

    Public Function FindNext(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABANK.FindNext
        ' Like every Find here, the definition is taken again after the call so the properties
        ' follow the base as it moves.
        FindNext = _mtabank.FindNext(LockType)
        _tableDef = _mtabank._tableDef

    End Function

    Public Function FindFirst(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABANK.FindFirst
        ' Returns the base's outcome, then takes _tableDef again.
        FindFirst = _mtabank.FindFirst(LockType)
        _tableDef = _mtabank._tableDef

    End Function

    Public Function FindNearest(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABANK.FindNearest
        ' Same forwarding and refresh as the other Find methods.
        FindNearest = _mtabank.FindNearest(LockType)
        _tableDef = _mtabank._tableDef

    End Function

    Public Function Update() As Boolean Implements IMTABANK.Update
        ' Unlike the Find and insert paths, Update leaves _tableDef untouched after the call.
        Update = _mtabank.Update()

    End Function

    Public Function Insert() As Boolean Implements IMTABANK.Insert
        ' Routes through InsertFromSimilarTable with Me, so one code path handles both inserting
        ' this record and copying another MTABANK's record.
        Insert = InsertFromSimilarTable(Me)

    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTABANK) As Boolean Implements IMTABANK.InsertFromSimilarTable
        ' The base first receives the result of Clone on the source's definition, and only then
        ' runs its own Insert. The return value of this first call is discarded; only the outcome
        ' of Insert is returned.
        _mtabank.InsertFromSimilarTable(Table._tableDef.Clone)
        InsertFromSimilarTable = _mtabank.Insert
        ' Taken again last, so after the insert this wrapper shows whatever definition the base
        ' now holds, even when Table was another instance.
        _tableDef = _mtabank._tableDef

    End Function


    Public Function Zap() As Boolean Implements IMTABANK.Zap
        ' Forwarded unchanged; its effect on the file is defined entirely by the base.
        Zap = _mtabank.Zap()

    End Function
End Class
