' Defines a table of line records identified by a number plus a line index. Each record carries
' quantity, price, cost, discount, rate and text fields, and four keys can find it. Callers open
' the table on a data path and load a key value through a SearchBy method. They then move with the
' Find methods and read or write the current record through the properties before Update or
' Insert.
Option Explicit On

Imports System.Runtime.InteropServices

Public Interface IMTASOBD

    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' Key 0 is composite: an Integer number and a Short line, passed in that order.
    ''' SearchBySONumLine is the same key under its field names.
    ''' </summary>
    Sub SearchByKey0(ByVal lSONum As Integer, ByVal iLine As Short)
    Sub SearchBySONumLine(ByVal lSONum As Integer, ByVal iLine As Short)
    Sub PopulateKey0()
    Sub SearchByKey1(ByVal sPCode As String)
    Sub SearchByPCode(ByVal sPCode As String)
    Sub PopulateKey1()
    ''' <summary>
    ''' Key 2 puts sComplete before sPCode, so argument order matters; it is the reverse of the
    ''' order the two properties are declared in below.
    ''' </summary>
    Sub SearchByKey2(ByVal sComplete As String, ByVal sPCode As String)
    Sub SearchByCompletePCode(ByVal sComplete As String, ByVal sPCode As String)
    Sub PopulateKey2()
    Sub SearchByKey3(ByVal sBinNum As String)
    Sub SearchByBinNum(ByVal sBinNum As String)
    Sub PopulateKey3()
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
    Function InsertFromSimilarTable(ByVal Table As MTASOBD) As Boolean


    Function Zap() As Boolean
    Property lSONum() As Integer
    Property iLine() As Short
    Property sPCode() As String
    Property sComplete() As String
    Property sInvYN() As String
    Property sngQty() As Single
    Property sngBOQty() As Single
    Property sngShipQty() As Single
    Property sngInvdQty() As Single
    Property cUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cUnitCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sngDiscPer() As Single
    Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' The properties whose names end in VATRate are Short. The amounts beside them are
    ''' Currency-marshalled Decimals, limited to four decimal places at interop.
    ''' </summary>
    Property iOrdVATRate() As Short
    Property iDefVATRate() As Short
    Property cNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sDesc() As String
    Property cCostAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sngGrWeight() As Single
    Property lIntraKey() As Integer
    Property sISCommCode() As String
    Property sBinNum() As String
    Property sCommission() As String
    Property sType() As String
    Property sANACode() As String
    Property sGSType() As String
    Property sIsRetailOrder() As String
    Property iInvVATRate() As Short
    Property cVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cRetailUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTASOBD

    ''' <summary>
    ''' sIsRCSLItem is declared after Clone, apart from the other record properties, but every
    ''' implementer must still supply it.
    ''' </summary>
    Property sIsRCSLItem() As String

    'Functions for CRC
    Function CRC() As Integer

End Interface
