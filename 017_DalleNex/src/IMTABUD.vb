' Declare the contract for the MTABUD table. IMTABUD exposes the current row's type, code, product
' code, account and department, plus a two-index amount, together with the Btrieve open, search,
' find and write operations. Three keys each have a SearchByKeyN method, a twin named after its
' fields, and a parameterless PopulateKeyN. The Find methods accept only a lock type, so the value
' they look for comes from state already set on the object.
Option Explicit On

Imports DalleNex.Constants

''' <summary>
'''   Public Interface that represents the MTABUD table
''' </summary>
Public Interface IMTABUD

#Region " Public Properties "
    Property sType() As String
    Property sCode() As String
    Property sProdCode() As String
    Property lNLAcct() As Integer
    Property sNLDept() As String
    ''' <summary>
    ''' Indexed by two Integers, with each x, y pair naming one Decimal; Currency marshaling keeps
    ''' four decimal places, so 5.25 is carried as 52500.
    ''' </summary>
    Property cAmt(ByVal x As Integer, ByVal y As Integer) As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
#End Region

#Region " Btrieve Interaction "
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTABUD
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "",
                           Optional ByVal OpenMode As btrOpen = btrOpen.Normal,
                           Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' Keys 0 and 1 both begin with sType; key 0 follows it with sCode, and key 1 with sProdCode.
    ''' </summary>
    Sub SearchByKey0(ByVal sType As String, ByVal sCode As String)
    Sub SearchByTypeCode(ByVal sType As String, ByVal sCode As String)
    Sub PopulateKey0()
    Sub SearchByKey1(ByVal sType As String, ByVal sProdCode As String)
    Sub SearchByTypeProdCode(ByVal sType As String, ByVal sProdCode As String)
    Sub PopulateKey1()
    ''' <summary>
    ''' Key 2 is built from the account and department pair instead of a type.
    ''' </summary>
    Sub SearchByKey2(ByVal lNLAcct As Integer, ByVal sNLDept As String)
    Sub SearchByNLAcctNLDept(ByVal lNLAcct As Integer, ByVal sNLDept As String)
    Sub PopulateKey2()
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
    ''' Only the concrete MTABUD class can be passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTABUD) As Boolean
    Function Zap() As Boolean
#End Region

End Interface

''' <summary>
'''   Public Interface to the MTABUDRecord Layout Type
''' </summary>
Public Interface IMTABUDRecord

#Region " Public Properties "
    ''' <summary>
    ''' The record interface carries the five scalar fields only; the two-index cAmt has no
    ''' counterpart here, so a record copy does not expose amounts.
    ''' </summary>
    Property sType() As String
    Property sCode() As String
    Property sProdCode() As String
    Property lNLAcct() As Integer
    Property sNLDept() As String
#End Region

    Function Clone() As IMTABUDRecord

End Interface
