' Presents baseMTABAUD through the IMTABAUD interface, so callers handle these records through
' field properties and forwarding calls instead of using the base directly. Each field property
' reads or writes the cTABAUD held in _tableDef, which is taken from the base at construction and
' taken again after each Find and each insert. Searches by batch number, or by account, department
' and two dates, go straight to the base, as do Open, Close, Update, ReIndex and Zap. Clone copies
' only the raw record buffer into a separately built instance.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports DalleNex.DRANOVANConstants
Imports Btrieve

Public Class MTABAUD
    Implements IMTABAUD

    ''' <summary>
    ''' Base record handle that carries out every file operation; it is created in the constructor
    ''' and reached only through the members below.
    ''' </summary>
    Private _mtabaud As baseMTABAUD
    ''' <summary>
    ''' Friend so that Clone and InsertFromSimilarTable can read another MTABAUD's definition; it
    ''' must track the base's current definition, or the properties would show a stale record.
    ''' </summary>
    Friend _tableDef As cTABAUD

    ''' <summary>
    ''' A failure while building the base is rethrown, so the caller never receives an instance
    ''' without a definition.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Try
            _mtabaud = New baseMTABAUD
            ' Starting from the base's definition lets the fields be filled in before the first
            ' Find, as Insert requires.
            _tableDef = _mtabaud._tableDef
        Catch ex As Exception
            Throw ex

        End Try

    End Sub

    '===================================================================================
    '     PUBLIC Properties
    '===================================================================================
    Public Property dLastStmtDate() As Integer Implements IMTABAUD.dLastStmtDate
        Get
            ' Every property in this class reads or writes the matching _tableDef field with no
            ' checking here. The date-like fields such as this one are Integer values in whatever
            ' encoding cTABAUD uses.
            Return _tableDef.dLastStmtDate
        End Get
        Set(ByVal value As Integer)
            _tableDef.dLastStmtDate = value
        End Set
    End Property

    Public Property lBatchNo() As Integer Implements IMTABAUD.lBatchNo
        Get
            ' lBatchNo is the single value that SearchByKey0 and SearchByBatchNo take as their
            ' key.
            Return _tableDef.lBatchNo
        End Get
        Set(ByVal value As Integer)
            _tableDef.lBatchNo = value
        End Set
    End Property

    Public Property dBatchDate() As Integer Implements IMTABAUD.dBatchDate
        Get
            Return _tableDef.dBatchDate
        End Get
        Set(ByVal value As Integer)
            _tableDef.dBatchDate = value
        End Set
    End Property

    Public Property sLedger() As String Implements IMTABAUD.sLedger
        Get
            Return _tableDef.sLedger
        End Get
        Set(ByVal value As String)
            _tableDef.sLedger = value
        End Set
    End Property

    Public Property sType() As String Implements IMTABAUD.sType
        Get
            Return _tableDef.sType
        End Get
        Set(ByVal value As String)
            _tableDef.sType = value
        End Set
    End Property

    Public Property sSubType() As String Implements IMTABAUD.sSubType
        Get
            Return _tableDef.sSubType
        End Get
        Set(ByVal value As String)
            _tableDef.sSubType = value
        End Set
    End Property

    Public Property sCode() As String Implements IMTABAUD.sCode
        Get
            Return _tableDef.sCode
        End Get
        Set(ByVal value As String)
            _tableDef.sCode = value
        End Set
    End Property

    Public Property sTrxRef() As String Implements IMTABAUD.sTrxRef
        Get
            Return _tableDef.sTrxRef
        End Get
        Set(ByVal value As String)
            _tableDef.sTrxRef = value
        End Set
    End Property

    Public Property sBankRef() As String Implements IMTABAUD.sBankRef
        Get
            Return _tableDef.sBankRef
        End Get
        Set(ByVal value As String)
            _tableDef.sBankRef = value
        End Set
    End Property

    Public Property sDesc() As String Implements IMTABAUD.sDesc
        Get
            Return _tableDef.sDesc
        End Get
        Set(ByVal value As String)
            _tableDef.sDesc = value
        End Set
    End Property

    ''' <summary>
    ''' MarshalAs Currency on both the getter's result and the setter's value means COM callers see
    ''' this Decimal as an OLE Currency scaled by 10,000. Values keep at most four decimal places;
    ''' 0.12345 crosses as 0.1235.
    ''' </summary>
    Public Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTABAUD.cAmt
        Get
            Return _tableDef.cAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            _tableDef.cAmt = value
        End Set
    End Property

    Public Property dStmtDate() As Integer Implements IMTABAUD.dStmtDate
        Get
            Return _tableDef.dStmtDate
        End Get
        Set(ByVal value As Integer)
            _tableDef.dStmtDate = value
        End Set
    End Property

    ''' <summary>
    ''' lNLAcct and sNLDept, followed by dLastStmtDate and dBatchDate, are the four values passed to
    ''' SearchByKey1.
    ''' </summary>
    Public Property lNLAcct() As Integer Implements IMTABAUD.lNLAcct
        Get
            Return _tableDef.lNLAcct
        End Get
        Set(ByVal value As Integer)
            _tableDef.lNLAcct = value
        End Set
    End Property

    Public Property sNLDept() As String Implements IMTABAUD.sNLDept
        Get
            Return _tableDef.sNLDept
        End Get
        Set(ByVal value As String)
            _tableDef.sNLDept = value
        End Set
    End Property

    Public Property sWho() As String Implements IMTABAUD.sWho
        Get
            Return _tableDef.sWho
        End Get
        Set(ByVal value As String)
            _tableDef.sWho = value
        End Set
    End Property

    Public Property sDeleted() As String Implements IMTABAUD.sDeleted
        Get
            Return _tableDef.sDeleted
        End Get
        Set(ByVal value As String)
            _tableDef.sDeleted = value
        End Set
    End Property

    Public Property dUnRecDate() As Integer Implements IMTABAUD.dUnRecDate
        Get
            Return _tableDef.dUnRecDate
        End Get
        Set(ByVal value As Integer)
            _tableDef.dUnRecDate = value
        End Set
    End Property

    Public Property sUnReconciled() As String Implements IMTABAUD.sUnReconciled
        Get
            Return _tableDef.sUnReconciled
        End Get
        Set(ByVal value As String)
            _tableDef.sUnReconciled = value
        End Set
    End Property

    Public Property sUnused() As String Implements IMTABAUD.sUnused
        Get
            Return _tableDef.sUnused
        End Get
        Set(ByVal value As String)
            _tableDef.sUnused = value
        End Set
    End Property

    '===================================================================================
    '     PUBLIC Functions
    '===================================================================================
    Public Function RecordLengthIsValid() As Boolean Implements IMTABAUD.RecordLengthIsValid
        ' Returns True only when the base's Length equals RecLen; for example, 256 against 256 is
        ' True and 250 against 256 is False.
        RecordLengthIsValid = _mtabaud.Length = _tableDef.RecLen
    End Function

    Public Function GetLastError() As Integer Implements IMTABAUD.GetLastError
        ' Passes on the base's last error code unchanged; this class never sets or clears it.
        GetLastError = _mtabaud.GetLastError

    End Function

    Public Function Clone() As IMTABAUD Implements IMTABAUD.Clone
        ' The new wrapper constructs its own base and receives a copy of this record's buffer. It
        ' is not opened here, so only field contents carry over.
        Dim newClone As New MTABAUD
        newClone._tableDef._buffer.CopyFrom(_tableDef._buffer)
        Return newClone

    End Function

    Public Function CRC() As Integer Implements IMTABAUD.CRC

        ' Covers whichever record is in _tableDef now, including any property writes made since
        ' the last Find.
        Return _tableDef.GetCRC
    End Function

    '===================================================================================
    '     BaseClass Properties that can be called
    '===================================================================================
    Public ReadOnly Property TableName() As String Implements IMTABAUD.TableName
        Get
            ' TableName, Count and Length are read from the base on every access.
            Return _mtabaud.TableName

        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTABAUD.Count
        Get
            Return _mtabaud.Count

        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTABAUD.Length
        Get
            Return _mtabaud.Length

        End Get
    End Property

    '===================================================================================
    '     BaseClass Functions that can be called
    '===================================================================================
    Public Function ReIndex() As Boolean Implements IMTABAUD.ReIndex
        Return _mtabaud.ReIndex()

    End Function

    ''' <summary>
    ''' The defaults are an empty FileName, btrOpen.Normal and eTrxNone, and all of them are handed
    ''' to the base as they are.
    ''' </summary>
    Public Function Open(ByVal DataPath As String,
                        Optional ByVal FileName As String = "",
                        Optional ByVal OpenMode As DRANOVANConstants.btrOpen = btrOpen.Normal,
                        Optional ByVal TrxID As DRANOVANConstants.eTrxIDs = DRANOVANConstants.eTrxIDs.eTrxNone) As Boolean Implements IMTABAUD.Open
        Return _mtabaud.Open(DataPath, FileName, OpenMode, TrxID)

    End Function

    Public Function Close() As Boolean Implements IMTABAUD.Close
        Return _mtabaud.Close()

    End Function

    ''' <summary>
    ''' Sends the batch number to the base without refreshing _tableDef and without returning a
    ''' result.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lBatchNo As Integer) Implements IMTABAUD.SearchByKey0
        _mtabaud.SearchByKey0(lBatchNo)

    End Sub

    Public Sub SearchByBatchNo(ByVal lBatchNo As Integer) Implements IMTABAUD.SearchByBatchNo
        ' Same base call as SearchByKey0, under a name that spells out the field.
        _mtabaud.SearchByKey0(lBatchNo)

    End Sub

    Public Sub PopulateKey0() Implements IMTABAUD.PopulateKey0
        ' Calls the base's SearchByKey0 overload that takes no arguments, instead of supplying a
        ' batch number.
        _mtabaud.SearchByKey0()

    End Sub

    Public Sub SearchByKey1(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dLastStmtDate As Integer,
                            ByVal dBatchDate As Integer) Implements IMTABAUD.SearchByKey1
        ' The four key parts reach the base in this exact order: account, department, last
        ' statement date, batch date. Swapping the two dates would search on different values.
        _mtabaud.SearchByKey1(lNLAcct, sNLDept, dLastStmtDate, dBatchDate)

    End Sub

    Public Sub SearchByNLAcctNLDeptLastStmtDateBatchDate(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dLastStmtDate As Integer,
                            ByVal dBatchDate As Integer) Implements IMTABAUD.SearchByNLAcctNLDeptLastStmtDateBatchDate
        ' Makes the same call as SearchByKey1, with the parts spelled out in the name.
        _mtabaud.SearchByKey1(lNLAcct, sNLDept, dLastStmtDate, dBatchDate)

    End Sub

    Public Sub PopulateKey1() Implements IMTABAUD.PopulateKey1
        ' Calls the base's SearchByKey1 overload that takes no arguments.
        _mtabaud.SearchByKey1()

    End Sub

    ''' <summary>
    ''' LockType defaults to btrLock.None and is passed through unchanged.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABAUD.FindLessOrEqual
        FindLessOrEqual = _mtabaud.FindLessOrEqual(LockType)
        ' Taken again so the properties reflect the record the base landed on; without this they
        ' could keep showing the earlier definition.
        _tableDef = _mtabaud._tableDef

    End Function

    Public Function FindLessThan(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABAUD.FindLessThan
        ' Returns the base's Boolean result and then refreshes _tableDef, like every Find here.
        FindLessThan = _mtabaud.FindLessThan(LockType)
        _tableDef = _mtabaud._tableDef

    End Function

    Public Function FindLast(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABAUD.FindLast
        ' _tableDef is refreshed even when the find fails, so the properties always match the
        ' base's definition after the call.
        FindLast = _mtabaud.FindLast(LockType)
        _tableDef = _mtabaud._tableDef

    End Function

    Public Function FindPrevious(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABAUD.FindPrevious
        ' Same forwarding and refresh pattern as the other Find methods.
        FindPrevious = _mtabaud.FindPrevious(LockType)
        _tableDef = _mtabaud._tableDef

    End Function

    Public Function FindExact(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABAUD.FindExact
        ' The definition is taken again after the exact-match call.
        FindExact = _mtabaud.FindExact(LockType)
        _tableDef = _mtabaud._tableDef

    End Function

    Public Function FindNext(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABAUD.FindNext
        ' Each step forward ends by taking the base's definition, so reading properties in a loop
        ' follows the records.
        FindNext = _mtabaud.FindNext(LockType)
        _tableDef = _mtabaud._tableDef

    End Function

    Public Function FindFirst(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABAUD.FindFirst
        ' Returns the base's result and then takes _tableDef again.
        FindFirst = _mtabaud.FindFirst(LockType)
        _tableDef = _mtabaud._tableDef

    End Function

    Public Function FindNearest(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABAUD.FindNearest
        ' Forwarded with the same lock and refresh handling as the other Find methods.
        FindNearest = _mtabaud.FindNearest(LockType)
        _tableDef = _mtabaud._tableDef

    End Function

    Public Function Update() As Boolean Implements IMTABAUD.Update
        ' Does not take _tableDef again, unlike the Find and insert paths.
        Update = _mtabaud.Update()

    End Function

    Public Function Insert() As Boolean Implements IMTABAUD.Insert
        ' Passes Me to InsertFromSimilarTable, so inserting this record and copying another one
        ' share a single path.
        Insert = InsertFromSimilarTable(Me)

    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTABAUD) As Boolean Implements IMTABAUD.InsertFromSimilarTable
        ' Gives the base the Clone of the source's definition, then runs Insert; only Insert's
        ' result is returned.
        _mtabaud.InsertFromSimilarTable(Table._tableDef.Clone)
        InsertFromSimilarTable = _mtabaud.Insert
        ' Refreshed last, so after the insert this wrapper shows the base's current definition.
        _tableDef = _mtabaud._tableDef

    End Function


    Public Function Zap() As Boolean Implements IMTABAUD.Zap
        ' Forwarded unchanged; its effect is defined by the base.
        Zap = _mtabaud.Zap()

    End Function
End Class
