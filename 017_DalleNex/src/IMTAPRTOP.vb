' Declares the contract for a record of one code string with two Single quantities and two
' Currency-marshalled values, plus an unused string. IMTAPRTOP adds open and close, five keyed
' searches, positioned finds and updates, while IMTAPRTOPRecord keeps the fields and Clone. Key 0
' is the only string key, and keys 1 to 4 each search on a single numeric field.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Public Interface IMTAPRTOP

#Region "Properties"

    '// Properties applying to a table
    Property sPRCode() As String
    ''' <summary>
    ''' Both quantities are Single, which keeps about seven significant decimal digits.
    ''' </summary>
    Property sngYTDQty() As Single
    Property cYTDValue() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sngLifetimeQty() As Single
    Property cLifetimeValue() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sUnused() As String

#End Region

#Region "Functions"

    '// Functions
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPRTOP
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
    Sub SearchByKey0(ByVal sPRCode As String)
    Sub SearchByPRCode(ByVal sPRCode As String)
    Sub PopulateKey0() '// for interface use by autoform
    ''' <summary>
    ''' Key 1 is sngYTDQty, key 2 cYTDValue, key 3 sngLifetimeQty and key 4 cLifetimeValue. Each has
    ''' a numbered sub, a named alias with the same parameter and a PopulateKey sub.
    ''' </summary>
    Sub SearchByKey1(ByVal sngYTDQty As Single)
    Sub SearchByngYTDQty(ByVal sngYTDQty As Single)
    Sub PopulateKey1() '// for interface use by autoform
    ''' <summary>
    ''' The search parameter is a plain Decimal without the Currency marshalling attribute that the
    ''' cYTDValue property carries, and the same holds for SearchByKey4.
    ''' </summary>
    Sub SearchByKey2(ByVal cYTDValue As Decimal)
    Sub SearchByYTDValue(ByVal cYTDValue As Decimal)
    Sub PopulateKey2() '// for interface use by autoform
    Sub SearchByKey3(ByVal sngLifetimeQty As Single)
    Sub SearchByngLifetimeQty(ByVal sngLifetimeQty As Single)
    Sub PopulateKey3() '// for interface use by autoform
    Sub SearchByKey4(ByVal cLifetimeValue As Decimal)
    Sub SearchByLifetimeValue(ByVal cLifetimeValue As Decimal)
    Sub PopulateKey4() '// for interface use by autoform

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
    ''' Requires the concrete MTAPRTOP class, so an IMTAPRTOP reference must be cast first.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAPRTOP) As Boolean
    Function Zap() As Boolean

#End Region

End Interface

''' <summary>
''' Holds the same six field properties as IMTAPRTOP, with no search or update members.
''' </summary>
Public Interface IMTAPRTOPRecord

#Region "Properties"

    '// Properties applying to a table
    Property sPRCode() As String
    Property sngYTDQty() As Single
    Property cYTDValue() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sngLifetimeQty() As Single
    Property cLifetimeValue() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sUnused() As String

#End Region

#Region "Functions"

    '// Functions
    Function Clone() As IMTAPRTOPRecord

#End Region

End Interface
