' Declares the contract for a summary row keyed by a category, a code and an integer-typed period
' date, holding Integer-indexed sales and cost amounts, a budget and a Short work-day count.
' IMTAPRSUM adds open and close, four keyed searches, positioned finds and updates, while
' IMTAPRSUMRecord carries the fields and Clone alone. The four keys reuse those three fields in
' different orders, so parameter order is the main thing callers must get right.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Public Interface IMTAPRSUM

#Region "Properties"

    '// Properties applying to a table
    Property sCategory() As String
    Property sPCode() As String
    Property dPerStDate() As Integer
    ''' <summary>
    ''' cSales and cCosts are indexed by a plain Integer with no range stated by the interface, and
    ''' they carry Currency marshalling like cBudget.
    ''' </summary>
    Property cSales(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCosts(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cBudget() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Short, so values are limited to -32768 through 32767.
    ''' </summary>
    Property iWorkDays() As Short

#End Region

#Region "Functions"

    '// Functions
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPRSUM
    Function CRC() As Integer

#End Region

#Region "Methods"

    '// Meta Data
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean

    '// Open/Close
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = (eTrxIDs.eTrxNone)) As Boolean
    Function Close() As Boolean

    '// Find/Search
    Sub SearchByKey0(ByVal sPCode As String, ByVal dPerStDate As Integer)
    Sub SearchByPCodePerStDate(ByVal sPCode As String, ByVal dPerStDate As Integer)
    Sub PopulateKey0() '// for interface use by autoform
    Sub SearchByKey1(ByVal sCategory As String, ByVal sPCode As String, ByVal dPerStDate As Integer)
    Sub SearchByCategoryPCodePerStDate(ByVal sCategory As String, ByVal sPCode As String, ByVal dPerStDate As Integer)
    Sub PopulateKey1() '// for interface use by autoform
    Sub SearchByKey2(ByVal dPerStDate As Integer, ByVal sCategory As String, ByVal sPCode As String)
    Sub SearchByPerStDateCategoryPCode(ByVal dPerStDate As Integer, ByVal sCategory As String, ByVal sPCode As String)
    Sub PopulateKey2() '// for interface use by autoform
    Sub SearchByKey3(ByVal dPerStDate As Integer, ByVal sPCode As String)
    Sub SearchByPerStDatePCode(ByVal dPerStDate As Integer, ByVal sPCode As String)
    Sub PopulateKey3() '// for interface use by autoform

    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    '// Update
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' Takes the concrete MTAPRSUM class rather than the interface.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAPRSUM) As Boolean
    Function Zap() As Boolean

#End Region

End Interface

''' <summary>
''' Holds the same seven field properties as IMTAPRSUM, with Clone returning the record interface.
''' </summary>
Public Interface IMTAPRSUMRecord

#Region "Properties"

    '// Properties applying to a table
    Property sCategory() As String
    Property sPCode() As String
    Property dPerStDate() As Integer
    Property cSales(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCosts(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cBudget() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property iWorkDays() As Short

#End Region

#Region "Functions"

    '// Functions
    Function Clone() As IMTAPRSUMRecord

#End Region

End Interface
