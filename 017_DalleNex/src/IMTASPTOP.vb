' Declares a table object whose records hold one String code, four Currency-marshalled Decimal
' totals and an sUnused string. It also declares open and close, five search keys (0 to 4), eight
' Find methods, and insert, update and clear members. Keys 1 to 4 each take a single Decimal
' matching one of the totals. Each SearchByKeyN has a named twin with the same signature, plus a
' PopulateKeyN. The interface fixes signatures only, not an order of calls.
Imports System.Runtime.InteropServices
Imports MELLENIA.Common.Data.BTR.BTRConstants
Public Interface IMTASPTOP

    Property sSlsPCode() As String

    Property cYTDSales() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cYTDMargin() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cLifetimeSales() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cLifetimeMargin() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property sUnused() As String

    Function RecordLengthIsValid() As Boolean

    Function GetLastError() As Integer

    Function Clone() As IMTASPTOP

    Function CRC() As Integer

    ReadOnly Property TableName() As String

    ReadOnly Property Count() As Integer

    ReadOnly Property Length() As Integer

    Function ReIndex() As Boolean

    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean

    Function Close() As Boolean

    Sub SearchByKey0(ByVal sSlsPCode As String)

    Sub SearchBySlsPCode(ByVal sSlsPCode As String)

    Sub PopulateKey0()

    ''' <summary>
    ''' The Decimal parameters on keys 1 to 4 carry no MarshalAs attribute, so through COM they use
    ''' default Decimal marshalling, while the matching properties cross as Currency. A search value
    ''' with a fifth decimal place therefore cannot equal any value stored through those properties.
    ''' </summary>
    Sub SearchByKey1(ByVal cYTDSales As Decimal)

    Sub SearchByYTDSales(ByVal cYTDSales As Decimal)

    Sub PopulateKey1()

    Sub SearchByKey2(ByVal cYTDMargin As Decimal)

    Sub SearchByYTDMargin(ByVal cYTDMargin As Decimal)

    Sub PopulateKey2()

    Sub SearchByKey3(ByVal cLifetimeSales As Decimal)

    Sub SearchByLifetimeSales(ByVal cLifetimeSales As Decimal)

    Sub PopulateKey3()

    Sub SearchByKey4(ByVal cLifetimeMargin As Decimal)

    Sub SearchByLifetimeMargin(ByVal cLifetimeMargin As Decimal)

    Sub PopulateKey4()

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
    ''' Takes the concrete MTASPTOP class, not the interface, so only that class can be passed as
    ''' the source.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTASPTOP) As Boolean

    Function Zap() As Boolean

End Interface
