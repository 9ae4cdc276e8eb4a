' Declare the bank-audit table contract. IMTABAUD exposes the nineteen fields of the current audit
' row as properties, along with the Btrieve operations that open, close, count, re-index, search,
' find and write the file. IMTABAUDRecord repeats the same nineteen fields but offers only Clone.
' The Find methods take nothing but a lock type, so the value they look for has to come from state
' the object already holds, such as values given to SearchByKeyN or PopulateKeyN. Each key has a
' SearchByKeyN method and a twin whose name lists the key's fields.
Option Explicit On

Imports System.Runtime.InteropServices
Imports DalleNex.Constants

''' <summary>
'''   Public Interface that represents a Bank Audit table
''' </summary>
Public Interface IMTABAUD

#Region " Public Properties "
    Property dLastStmtDate() As Integer
    Property lBatchNo() As Integer
    Property dBatchDate() As Integer
    Property sLedger() As String
    Property sType() As String
    Property sSubType() As String
    Property sCode() As String
    Property sTrxRef() As String
    Property sBankRef() As String
    Property sDesc() As String
    ''' <summary>
    ''' Currency marshaling carries the Decimal as a 64-bit integer scaled by 10,000, so amounts
    ''' keep four decimal places: 12.34 travels as 123400.
    ''' </summary>
    Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property dStmtDate() As Integer
    Property lNLAcct() As Integer
    Property sNLDept() As String
    Property sWho() As String
    Property sDeleted() As String
    Property dUnRecDate() As Integer
    Property sUnReconciled() As String
    Property sUnused() As String
#End Region

#Region " Btrieve Interaction "
    ''' <summary>
    ''' True or False tells whether the file's record length matches this layout's buffer size.
    ''' </summary>
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTABAUD
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' FileName defaults to an empty string, OpenMode to btrOpen.Normal and TrxID to
    ''' eTrxIDs.eTrxNone, so Open(DataPath) alone is a complete call.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "",
                           Optional ByVal OpenMode As btrOpen = btrOpen.Normal,
                           Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0(ByVal lBatchNo As Integer)
    ''' <summary>
    ''' Identical in signature to SearchByKey0; it gives key 0 a name that lists its one field.
    ''' </summary>
    Sub SearchByBatchNo(ByVal lBatchNo As Integer)
    Sub PopulateKey0()
    Sub SearchByKey1(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dLastStmtDate As Integer, ByVal dBatchDate As Integer)
    ''' <summary>
    ''' Same four parameters as SearchByKey1, in the same order: account, department, last statement
    ''' date, batch date.
    ''' </summary>
    Sub SearchByNLAcctNLDeptLastStmtDateBatchDate(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dLastStmtDate As Integer, ByVal dBatchDate As Integer)
    Sub PopulateKey1()
    ''' <summary>
    ''' The LockType for each Find defaults to btrLock.None, so a read takes no lock unless the
    ''' caller asks for one.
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
    ''' Takes the concrete MTABAUD class rather than the interface, so only that class can be
    ''' passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTABAUD) As Boolean
    Function Zap() As Boolean
#End Region

End Interface

''' <summary>
'''   Public Interface to the MTABAUDRecord Layout Type
''' </summary>
Public Interface IMTABAUDRecord

#Region " Public Properties "
    Property dLastStmtDate() As Integer
    Property lBatchNo() As Integer
    Property dBatchDate() As Integer
    Property sLedger() As String
    Property sType() As String
    Property sSubType() As String
    Property sCode() As String
    Property sTrxRef() As String
    Property sBankRef() As String
    Property sDesc() As String
    Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property dStmtDate() As Integer
    Property lNLAcct() As Integer
    Property sNLDept() As String
    Property sWho() As String
    Property sDeleted() As String
    Property dUnRecDate() As Integer
    Property sUnReconciled() As String
    Property sUnused() As String
#End Region

    ''' <summary>
    ''' Clone returns the record interface, not IMTABAUD, so a cloned record carries no file
    ''' operations.
    ''' </summary>
    Function Clone() As IMTABAUDRecord

End Interface
