' Declares a table interface for category rows and a record interface with the same fields except
' cAmt. The search subs take key values and return nothing. Each Find function takes only an
' optional btrLock, so its target has to come from state held by the implementing object.
' Operations report Boolean success, and GetLastError is the only Integer status offered.
Option Strict Off
Option Explicit On
Public Interface IMTANCAT

    Property sParent() As String
    Property iReportOrder() As Short
    Property sCat() As String
    Property sDesc() As String
    ''' <summary>
    ''' Two unbounded Integer indexes pick one amount, marshalled as COM CURRENCY with four decimal
    ''' places.
    ''' </summary>
    Property cAmt(ByVal x As Integer, ByVal y As Integer) As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property lNLAccounts() As Integer

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTANCAT
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0(ByVal sCat As String)
    Sub SearchByCat(ByVal sCat As String)
    ''' <summary>
    ''' PopulateKey0, PopulateKey1 and PopulateKey2 take no arguments, so they can only work from
    ''' the object's current state.
    ''' </summary>
    Sub PopulateKey0()
    ''' <summary>
    ''' Key 1 is parent then category. SearchByParentCat takes the same two values in the same
    ''' order, as each SearchByKeyN sub here has a named twin.
    ''' </summary>
    Sub SearchByKey1(ByVal sParent As String, ByVal sCat As String)
    Sub SearchByParentCat(ByVal sParent As String, ByVal sCat As String)
    Sub PopulateKey1()
    Sub SearchByKey2(ByVal iReportOrder As Short, ByVal sCat As String)
    Sub SearchByReportOrderCat(ByVal iReportOrder As Short, ByVal sCat As String)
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
    ''' The parameter is the concrete MTANCAT class, not IMTANCAT, so only that class can be passed
    ''' as the source.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTANCAT) As Boolean
    Function Zap() As Boolean

End Interface

''' <summary>
''' The record interface carries sParent, iReportOrder, sCat, sDesc and lNLAccounts, but no cAmt.
''' </summary>
Public Interface IMTANCATRecord

    Property sParent() As String
    Property iReportOrder() As Short
    Property sCat() As String
    Property sDesc() As String
    Property lNLAccounts() As Integer

    Function Clone() As IMTANCATRecord

End Interface
