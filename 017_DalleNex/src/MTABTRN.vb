' Presents baseMTABTRN through the IMTABTRN interface, with properties for bank account number,
' batch, statement date, bank ID and sequence. Those properties read and write the cTABTRN kept in
' _tableDef, which is taken from the base when the wrapper is built and after every Find and
' insert. Searches on three keys, plus Open, Close, Update, ReIndex and Zap, pass straight through
' to the base. Clone copies only the record buffer into a newly built instance.
Option Strict Off
Option Explicit On

Imports DalleNex.DRANOVANConstants
Imports Btrieve

Public Class MTABTRN
    Implements IMTABTRN

    ''' <summary>
    ''' Base handle that does all file work; it is built in the constructor and never exposed.
    ''' </summary>
    Private _mtabtrn As baseMTABTRN
    ''' <summary>
    ''' Friend so that Clone and InsertFromSimilarTable can read another instance's definition; it
    ''' must follow the base's definition or the properties would read a stale record.
    ''' </summary>
    Friend _tableDef As cTABTRN

    ''' <summary>
    ''' Construction failures are rethrown to the caller.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Try
            _mtabtrn = New baseMTABTRN
            ' Starting from the base's definition lets fields be set before any Find, for example
            ' ahead of Insert.
            _tableDef = _mtabtrn._tableDef
        Catch ex As Exception
            Throw ex

        End Try

    End Sub

    '===================================================================================
    '     PUBLIC Properties
    '===================================================================================
    Public Property iBankAcctNo() As Short Implements IMTABTRN.iBankAcctNo
        Get
            ' Every property below only reads or writes the matching _tableDef field; there is no
            ' validation here.
            Return _tableDef.iBankAcctNo
        End Get
        Set(ByVal value As Short)
            _tableDef.iBankAcctNo = value
        End Set
    End Property

    Public Property iBatchLine() As Short Implements IMTABTRN.iBatchLine
        Get
            Return _tableDef.iBatchLine
        End Get
        Set(ByVal value As Short)
            _tableDef.iBatchLine = value
        End Set
    End Property

    Public Property lBatch() As Integer Implements IMTABTRN.lBatch
        Get
            Return _tableDef.lBatch
        End Get
        Set(ByVal value As Integer)
            _tableDef.lBatch = value
        End Set
    End Property

    Public Property dStmtDate() As Integer Implements IMTABTRN.dStmtDate
        Get
            Return _tableDef.dStmtDate
        End Get
        Set(ByVal value As Integer)
            _tableDef.dStmtDate = value
        End Set
    End Property

    Public Property lBankID() As Integer Implements IMTABTRN.lBankID
        Get
            Return _tableDef.lBankID
        End Get
        Set(ByVal value As Integer)
            _tableDef.lBankID = value
        End Set
    End Property

    Public Property iSequence() As Short Implements IMTABTRN.iSequence
        Get
            ' iSequence is the last part of SearchByKey0, after iBankAcctNo and dStmtDate.
            Return _tableDef.iSequence
        End Get
        Set(ByVal value As Short)
            _tableDef.iSequence = value
        End Set
    End Property

    Public Property sUnused() As String Implements IMTABTRN.sUnused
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
    Public Function RecordLengthIsValid() As Boolean Implements IMTABTRN.RecordLengthIsValid
        ' Returns True only when the base's Length equals RecLen; for example, 64 against 64 is
        ' True and 60 against 64 is False.
        RecordLengthIsValid = _mtabtrn.Length = _tableDef.RecLen
    End Function

    Public Function GetLastError() As Integer Implements IMTABTRN.GetLastError
        ' Returns the base's last error code as it stands.
        GetLastError = _mtabtrn.GetLastError

    End Function

    Public Function Clone() As IMTABTRN Implements IMTABTRN.Clone
        ' Builds a separate wrapper and base, and copies only the record buffer into it; the clone
        ' is not opened.
        Dim newClone As New MTABTRN
        newClone._tableDef._buffer.CopyFrom(_tableDef._buffer)
        Return newClone

    End Function

    Public Function CRC() As Integer Implements IMTABTRN.CRC

        ' The CRC is taken from the current _tableDef contents.
        Return _tableDef.GetCRC
    End Function

    '===================================================================================
    '     BaseClass Properties that can be called
    '===================================================================================
    Public ReadOnly Property TableName() As String Implements IMTABTRN.TableName
        Get
            ' TableName, Count and Length are read from the base each time they are accessed.
            Return _mtabtrn.TableName

        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTABTRN.Count
        Get
            Return _mtabtrn.Count

        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTABTRN.Length
        Get
            Return _mtabtrn.Length

        End Get
    End Property

    '===================================================================================
    '     BaseClass Functions that can be called
    '===================================================================================
    Public Function ReIndex() As Boolean Implements IMTABTRN.ReIndex
        Return _mtabtrn.ReIndex()

    End Function

    Public Function Open(ByVal DataPath As String,
                        Optional ByVal FileName As String = "",
                        Optional ByVal OpenMode As DRANOVANConstants.btrOpen = btrOpen.Normal,
                        Optional ByVal TrxID As DRANOVANConstants.eTrxIDs = DRANOVANConstants.eTrxIDs.eTrxNone) As Boolean Implements IMTABTRN.Open
        ' Passes DataPath and the optional settings straight to the base; the defaults are an
        ' empty FileName, btrOpen.Normal and eTrxNone.
        Return _mtabtrn.Open(DataPath, FileName, OpenMode, TrxID)

    End Function

    Public Function Close() As Boolean Implements IMTABTRN.Close
        Return _mtabtrn.Close()

    End Function

    Public Sub SearchByKey0(ByVal iBankAcctNo As Short, ByVal dStmtDate As Integer, ByVal iSequence As Short) Implements IMTABTRN.SearchByKey0
        ' The arguments go in account, statement date, sequence order; _tableDef is not refreshed
        ' afterwards.
        _mtabtrn.SearchByKey0(iBankAcctNo, dStmtDate, iSequence)

    End Sub

    Public Sub SearchByBankAcctNoStmtDateSequence(ByVal iBankAcctNo As Short, ByVal dStmtDate As Integer, ByVal iSequence As Short) Implements IMTABTRN.SearchByBankAcctNoStmtDateSequence
        ' Same base call as SearchByKey0.
        _mtabtrn.SearchByKey0(iBankAcctNo, dStmtDate, iSequence)

    End Sub

    Public Sub PopulateKey0() Implements IMTABTRN.PopulateKey0
        ' Calls the base's SearchByKey0 overload that takes no arguments.
        _mtabtrn.SearchByKey0()

    End Sub

    Public Sub SearchByKey1(ByVal iBankAcctNo As Short, ByVal lBankID As Integer) Implements IMTABTRN.SearchByKey1
        ' Account first, then bank ID.
        _mtabtrn.SearchByKey1(iBankAcctNo, lBankID)

    End Sub

    Public Sub SearchByBankAcctNoBankID(ByVal iBankAcctNo As Short, ByVal lBankID As Integer) Implements IMTABTRN.SearchByBankAcctNoBankID
        _mtabtrn.SearchByKey1(iBankAcctNo, lBankID)

    End Sub

    Public Sub PopulateKey1() Implements IMTABTRN.PopulateKey1
        ' Calls the base's SearchByKey1 overload that takes no arguments.
        _mtabtrn.SearchByKey1()

    End Sub

    Public Sub SearchByKey2(ByVal lBatch As Integer) Implements IMTABTRN.SearchByKey2
        ' lBatch on its own forms this third key.
        _mtabtrn.SearchByKey2(lBatch)

    End Sub

    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTABTRN.SearchByBatch
        _mtabtrn.SearchByKey2(lBatch)

    End Sub

    Public Sub PopulateKey2() Implements IMTABTRN.PopulateKey2
        ' Calls the base's SearchByKey2 overload that takes no arguments.
        _mtabtrn.SearchByKey2()

    End Sub


    Public Function FindLessOrEqual(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABTRN.FindLessOrEqual
        ' LockType defaults to btrLock.None; the following line takes _tableDef again so the
        ' properties read the base's current record.
        FindLessOrEqual = _mtabtrn.FindLessOrEqual(LockType)
        _tableDef = _mtabtrn._tableDef

    End Function

    Public Function FindLessThan(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABTRN.FindLessThan
        ' Same forwarding and refresh as FindLessOrEqual.
        FindLessThan = _mtabtrn.FindLessThan(LockType)
        _tableDef = _mtabtrn._tableDef

    End Function

    Public Function FindLast(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABTRN.FindLast
        ' _tableDef is refreshed whether or not the find succeeds.
        FindLast = _mtabtrn.FindLast(LockType)
        _tableDef = _mtabtrn._tableDef

    End Function

    Public Function FindPrevious(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABTRN.FindPrevious
        ' The refresh keeps the properties in line as the base steps backwards.
        FindPrevious = _mtabtrn.FindPrevious(LockType)
        _tableDef = _mtabtrn._tableDef

    End Function

    Public Function FindExact(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABTRN.FindExact
        ' The exact-match result is returned, and then the definition is taken again.
        FindExact = _mtabtrn.FindExact(LockType)
        _tableDef = _mtabtrn._tableDef

    End Function

    Public Function FindNext(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABTRN.FindNext
        ' Refreshing after each step lets a loop over FindNext read each record's fields.
        FindNext = _mtabtrn.FindNext(LockType)
        _tableDef = _mtabtrn._tableDef

    End Function

    Public Function FindFirst(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABTRN.FindFirst
        ' Returns the base's result, then refreshes _tableDef.
        FindFirst = _mtabtrn.FindFirst(LockType)
        _tableDef = _mtabtrn._tableDef

    End Function

    Public Function FindNearest(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABTRN.FindNearest
        ' Same lock and refresh handling as the other Find methods.
        FindNearest = _mtabtrn.FindNearest(LockType)
        _tableDef = _mtabtrn._tableDef

    End Function

    Public Function Update() As Boolean Implements IMTABTRN.Update
        ' No _tableDef refresh after the update.
        Update = _mtabtrn.Update()

    End Function

    Public Function Insert() As Boolean Implements IMTABTRN.Insert
        ' Delegates with Me, so this record goes through the same path as a copy from another
        ' instance.
        Insert = InsertFromSimilarTable(Me)

    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTABTRN) As Boolean Implements IMTABTRN.InsertFromSimilarTable
        ' The base first receives the Clone of the source's definition; that call's result is
        ' discarded and only Insert's is returned.
        _mtabtrn.InsertFromSimilarTable(Table._tableDef.Clone)
        InsertFromSimilarTable = _mtabtrn.Insert
        ' Refreshed last, so this wrapper reflects the base's definition after the insert.
        _tableDef = _mtabtrn._tableDef

    End Function


    Public Function Zap() As Boolean Implements IMTABTRN.Zap
        ' Forwarded unchanged to the base.
        Zap = _mtabtrn.Zap()

    End Function
End Class
