' Presents baseMTABUD through the IMTABUD interface, with a two-index cAmt grid alongside type,
' code, product code and account fields. The properties read and write the cTABUD held in
' _tableDef, which is taken from the base at construction and again after each Find and insert.
' The base can be searched by type and code, by type and product code, or by account and
' department; those searches, and the remaining file operations, pass through unchanged. Clone
' copies just the record buffer into a fresh instance.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports DalleNex.DRANOVANConstants
Imports Btrieve

Public Class MTABUD
    Implements IMTABUD

    ''' <summary>
    ''' Base handle that performs every file operation; it is private and created in the
    ''' constructor.
    ''' </summary>
    Private _mtabud As baseMTABUD
    ''' <summary>
    ''' Friend so that Clone and InsertFromSimilarTable can reach another instance's definition; it
    ''' must track the base's definition to avoid reading a stale record.
    ''' </summary>
    Friend _tableDef As cTABUD

    ''' <summary>
    ''' Any exception from building the base is rethrown to the caller.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Try
            _mtabud = New baseMTABUD
            ' Starting from the base's definition lets fields be set before the first Find.
            _tableDef = _mtabud._tableDef
        Catch ex As Exception
            Throw ex

        End Try

    End Sub

    '===================================================================================
    '     PUBLIC Properties
    '===================================================================================
    Public Property sType() As String Implements IMTABUD.sType
        Get
            ' sType is the first part of both SearchByKey0 and SearchByKey1; sCode or sProdCode
            ' follows it. All properties only read or write _tableDef.
            Return _tableDef.sType
        End Get
        Set(ByVal value As String)
            _tableDef.sType = value
        End Set
    End Property

    Public Property sCode() As String Implements IMTABUD.sCode
        Get
            Return _tableDef.sCode
        End Get
        Set(ByVal value As String)
            _tableDef.sCode = value
        End Set
    End Property

    Public Property sProdCode() As String Implements IMTABUD.sProdCode
        Get
            Return _tableDef.sProdCode
        End Get
        Set(ByVal value As String)
            _tableDef.sProdCode = value
        End Set
    End Property

    Public Property lNLAcct() As Integer Implements IMTABUD.lNLAcct
        Get
            Return _tableDef.lNLAcct
        End Get
        Set(ByVal value As Integer)
            _tableDef.lNLAcct = value
        End Set
    End Property

    Public Property sNLDept() As String Implements IMTABUD.sNLDept
        Get
            Return _tableDef.sNLDept
        End Get
        Set(ByVal value As String)
            _tableDef.sNLDept = value
        End Set
    End Property

    ''' <summary>
    ''' Both indexes go to cTABUD without any checking here, so the valid ranges of x and y are
    ''' whatever the definition's cAmt allows. MarshalAs Currency makes COM callers see each cell as
    ''' an OLE Currency with at most four decimal places, so 1.00005 crosses as 1.0000 or 1.0001
    ''' depending on how the tie is rounded.
    ''' </summary>
    Public Property cAmt(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTABUD.cAmt
        Get
            Return _tableDef.cAmt(x, y)

        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            _tableDef.cAmt(x, y) = Value

        End Set
    End Property

    '===================================================================================
    '     PUBLIC Functions
    '===================================================================================
    Public Function RecordLengthIsValid() As Boolean Implements IMTABUD.RecordLengthIsValid
        ' True only when the base's Length equals RecLen; for example, 300 against 300 is True and
        ' 296 against 300 is False.
        RecordLengthIsValid = _mtabud.Length = _tableDef.RecLen
    End Function

    Public Function GetLastError() As Integer Implements IMTABUD.GetLastError
        ' Passes on the base's last error code unchanged.
        GetLastError = _mtabud.GetLastError

    End Function

    Public Function Clone() As IMTABUD Implements IMTABUD.Clone
        ' A new wrapper with its own base receives a copy of this buffer, including the whole cAmt
        ' grid; the clone is not opened.
        Dim newClone As New MTABUD
        newClone._tableDef._buffer.CopyFrom(_tableDef._buffer)
        Return newClone

    End Function

    Public Function CRC() As Integer Implements IMTABUD.CRC

        ' The CRC is computed from the current _tableDef.
        Return _tableDef.GetCRC
    End Function

    '===================================================================================
    '     BaseClass Properties that can be called
    '===================================================================================
    Public ReadOnly Property TableName() As String Implements IMTABUD.TableName
        Get
            ' TableName, Count and Length are read from the base on every access.
            Return _mtabud.TableName

        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTABUD.Count
        Get
            Return _mtabud.Count

        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTABUD.Length
        Get
            Return _mtabud.Length

        End Get
    End Property

    '===================================================================================
    '     BaseClass Functions that can be called
    '===================================================================================
    Public Function ReIndex() As Boolean Implements IMTABUD.ReIndex
        Return _mtabud.ReIndex()

    End Function

    Public Function Open(ByVal DataPath As String,
                        Optional ByVal FileName As String = "",
                        Optional ByVal OpenMode As DRANOVANConstants.btrOpen = btrOpen.Normal,
                        Optional ByVal TrxID As DRANOVANConstants.eTrxIDs = DRANOVANConstants.eTrxIDs.eTrxNone) As Boolean Implements IMTABUD.Open
        ' All options are forwarded; the defaults are an empty FileName, btrOpen.Normal and
        ' eTrxNone.
        Return _mtabud.Open(DataPath, FileName, OpenMode, TrxID)

    End Function

    Public Function Close() As Boolean Implements IMTABUD.Close
        Return _mtabud.Close()

    End Function

    Public Sub SearchByKey0(ByVal sType As String, ByVal sCode As String) Implements IMTABUD.SearchByKey0
        ' Type then code; nothing is returned and _tableDef is not refreshed.
        _mtabud.SearchByKey0(sType, sCode)

    End Sub

    Public Sub SearchByTypeCode(ByVal sType As String, ByVal sCode As String) Implements IMTABUD.SearchByTypeCode
        ' Same base call as SearchByKey0.
        _mtabud.SearchByKey0(sType, sCode)

    End Sub

    Public Sub PopulateKey0() Implements IMTABUD.PopulateKey0
        ' Calls the base's SearchByKey0 overload that takes no arguments.
        _mtabud.SearchByKey0()

    End Sub

    Public Sub SearchByKey1(ByVal sType As String, ByVal sProdCode As String) Implements IMTABUD.SearchByKey1
        ' Type then product code, the order the base's SearchByKey1 receives them.
        _mtabud.SearchByKey1(sType, sProdCode)

    End Sub

    Public Sub SearchByTypeProdCode(ByVal sType As String, ByVal sProdCode As String) Implements IMTABUD.SearchByTypeProdCode
        _mtabud.SearchByKey1(sType, sProdCode)

    End Sub

    Public Sub PopulateKey1() Implements IMTABUD.PopulateKey1
        ' Calls the base's SearchByKey1 overload that takes no arguments.
        _mtabud.SearchByKey1()

    End Sub

    Public Sub SearchByKey2(ByVal lNLAcct As Integer, ByVal sNLDept As String) Implements IMTABUD.SearchByKey2
        ' Account then department form the third key.
        _mtabud.SearchByKey2(lNLAcct, sNLDept)

    End Sub

    Public Sub SearchByNLAcctNLDept(ByVal lNLAcct As Integer, ByVal sNLDept As String) Implements IMTABUD.SearchByNLAcctNLDept
        _mtabud.SearchByKey2(lNLAcct, sNLDept)

    End Sub

    Public Sub PopulateKey2() Implements IMTABUD.PopulateKey2
        ' Calls the base's SearchByKey2 overload that takes no arguments.
        _mtabud.SearchByKey2()

    End Sub


    Public Function FindLessOrEqual(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABUD.FindLessOrEqual
        ' LockType defaults to btrLock.None; _tableDef is taken again next so the properties show
        ' the base's record.
        FindLessOrEqual = _mtabud.FindLessOrEqual(LockType)
        _tableDef = _mtabud._tableDef

    End Function

    Public Function FindLessThan(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABUD.FindLessThan
        ' Same forwarding and refresh pattern.
        FindLessThan = _mtabud.FindLessThan(LockType)
        _tableDef = _mtabud._tableDef

    End Function

    Public Function FindLast(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABUD.FindLast
        ' Refreshed regardless of whether the find succeeds.
        FindLast = _mtabud.FindLast(LockType)
        _tableDef = _mtabud._tableDef

    End Function

    Public Function FindPrevious(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABUD.FindPrevious
        ' Keeps the properties aligned as the base moves backwards.
        FindPrevious = _mtabud.FindPrevious(LockType)
        _tableDef = _mtabud._tableDef

    End Function

    Public Function FindExact(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABUD.FindExact
        ' Returns the exact-match result, then refreshes.
        FindExact = _mtabud.FindExact(LockType)
        _tableDef = _mtabud._tableDef

    End Function

    Public Function FindNext(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABUD.FindNext
        ' The refresh after each step lets a loop read successive records.
        FindNext = _mtabud.FindNext(LockType)
        _tableDef = _mtabud._tableDef

    End Function

    Public Function FindFirst(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABUD.FindFirst
        ' Returns the base's result, then takes _tableDef again.
        FindFirst = _mtabud.FindFirst(LockType)
        _tableDef = _mtabud._tableDef

    End Function

    Public Function FindNearest(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTABUD.FindNearest
        ' Same lock and refresh handling as the other Find methods.
        FindNearest = _mtabud.FindNearest(LockType)
        _tableDef = _mtabud._tableDef

    End Function

    Public Function Update() As Boolean Implements IMTABUD.Update
        ' Leaves _tableDef as it is after the update.
        Update = _mtabud.Update()

    End Function

    Public Function Insert() As Boolean Implements IMTABUD.Insert
        ' Passes Me so that one path serves both local and copied inserts.
        Insert = InsertFromSimilarTable(Me)

    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTABUD) As Boolean Implements IMTABUD.InsertFromSimilarTable
        ' The base receives the Clone of the source's definition before Insert runs; only Insert's
        ' result is returned.
        _mtabud.InsertFromSimilarTable(Table._tableDef.Clone)
        InsertFromSimilarTable = _mtabud.Insert
        ' Refreshed last to reflect the base after the insert.
        _tableDef = _mtabud._tableDef

    End Function


    Public Function Zap() As Boolean Implements IMTABUD.Zap
        ' Forwarded unchanged to the base.
        Zap = _mtabud.Zap()

    End Function
End Class
