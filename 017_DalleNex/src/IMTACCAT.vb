' Declare the account-category table contract. IMTACCAT exposes a category's parent, code,
' description, cost grid, year-to-date totals and customer count, plus the Btrieve operations that
' open, search, find and write the file. Both keys have a SearchByKeyN method, a twin named after
' its fields, and a parameterless PopulateKeyN. The Find methods take only a lock type, which
' defaults to btrLock.None.
Option Explicit On

Imports System.Runtime.InteropServices
Imports DalleNex.Constants

''' <summary>
'''   Public Interface that represents an account category
''' </summary>
Public Interface IMTACCAT

#Region " Public Properties "
    Property sParent() As String
    Property sCat() As String
    Property sDesc() As String
    ''' <summary>
    ''' Indexed by the elvaLixYear and elvaLixPeriod enums, so each year-and-period pair selects one
    ''' cost, marshaled as Currency with four decimal places.
    ''' </summary>
    Property cCost(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cYTDSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cYTDCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property lCustomers() As Integer
#End Region

#Region " Btrieve Interaction "
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTACCAT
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
    ''' Key 0 is sCat alone.
    ''' </summary>
    Sub SearchByKey0(ByVal sCat As String)
    Sub SearchByCat(ByVal sCat As String)
    Sub PopulateKey0()
    ''' <summary>
    ''' Key 1 puts sParent before sCat, so both keys end in the category code.
    ''' </summary>
    Sub SearchByKey1(ByVal sParent As String, ByVal sCat As String)
    Sub SearchByParentCat(ByVal sParent As String, ByVal sCat As String)
    Sub PopulateKey1()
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
    ''' Accepts only the concrete MTACCAT class.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTACCAT) As Boolean
    Function Zap() As Boolean
#End Region

End Interface
