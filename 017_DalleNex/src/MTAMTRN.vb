' Declares the interop contract for a table of dated entries that can be searched through four
' keys, plus a record-only shape with the same eleven fields. Each key has a SearchByKeyN method,
' a SearchBy method whose name lists the key parts in parameter order, and a parameterless
' PopulateKeyN. The shared Find variants, Update, Insert, ReIndex and Zap report their outcome as
' Booleans, with GetLastError giving a numeric status.
Imports System.Runtime.InteropServices
Public Interface IMTAMTRN

    Property sCode() As String
    Property sGroup() As String
    Property sSummary() As String
    Property lId() As Integer
    ''' <summary>
    ''' dDate is an Integer with no declared encoding, and it is a part of keys 0, 1 and 2.
    ''' </summary>
    Property dDate() As Integer
    Property sDesc() As String
    ''' <summary>
    ''' Both costs marshal as OLE CURRENCY, limited to four decimal places and the 64-bit scaled
    ''' range.
    ''' </summary>
    Property cCost1() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCost2() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sWho() As String
    Property dChgDate() As Integer
    Property sUnused() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAMTRN
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean

    ''' <summary>
    ''' Key 0 is code, then date.
    ''' </summary>
    Sub SearchByKey0(ByVal sCode As String, ByVal dDate As Integer)
    Sub SearchByCodeDate(ByVal sCode As String, ByVal dDate As Integer)
    Sub PopulateKey0()

    ''' <summary>
    ''' Key 1 is group, date, code; key 2 below puts summary in front and then takes date, group,
    ''' code, so arguments must follow each signature's order.
    ''' </summary>
    Sub SearchByKey1(ByVal sGroup As String, ByVal dDate As Integer, ByVal sCode As String)
    Sub SearchByGroupDateCode(ByVal sGroup As String, ByVal dDate As Integer, ByVal sCode As String)
    Sub PopulateKey1()

    Sub SearchByKey2(ByVal sSummary As String, ByVal dDate As Integer, ByVal sGroup As String, ByVal sCode As String)
    Sub SearchBySummaryDateGroupCode(ByVal sSummary As String, ByVal dDate As Integer, ByVal sGroup As String, ByVal sCode As String)
    Sub PopulateKey2()

    ''' <summary>
    ''' Key 3 is the Integer lId alone, the only key with no string or date part.
    ''' </summary>
    Sub SearchByKey3(ByVal lId As Integer)
    Sub SearchById(ByVal lId As Integer)
    Sub PopulateKey3()


    ''' <summary>
    ''' Each Find variant defaults LockType to btrLock.None.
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
    ''' The parameter is the concrete MTAMTRN class, not the interface.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAMTRN) As Boolean
    Function Zap() As Boolean
End Interface

''' <summary>
''' Mirrors all eleven field properties of IMTAMTRN without table operations; Clone returns this
''' record type.
''' </summary>
Public Interface IMTAMTRNRecord

    Property sCode() As String
    Property sGroup() As String
    Property sSummary() As String
    Property lId() As Integer
    Property dDate() As Integer
    Property sDesc() As String
    Property cCost1() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCost2() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sWho() As String
    Property dChgDate() As Integer
    Property sUnused() As String

    Function Clone() As IMTAMTRNRecord
End Interface
