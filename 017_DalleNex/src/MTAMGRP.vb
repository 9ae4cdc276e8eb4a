' Declares the interop contract for a keyed table of group records, plus a record-only shape with
' the same fields. IMTAMGRP pairs the field properties with table operations. Open and Close
' bracket use. Two key pairs, SearchByKey0/SearchByGroup and SearchByKey1/SearchBySummaryGroup,
' take key values. The Find variants, Update, Insert, ReIndex and Zap each report their outcome as
' a Boolean, and GetLastError is the only declared way to read a numeric status. IMTAMGRPRecord
' repeats the fields with Clone alone, so a record can be copied or passed without table
' operations.
Imports System.Runtime.InteropServices
Public Interface IMTAMGRP

    Property sGroup() As String
    Property sSummary() As String
    Property sDesc() As String
    ''' <summary>
    ''' The date-named fields are plain Integers, so callers must use whatever encoding the
    ''' implementation stores; the interface fixes none.
    ''' </summary>
    Property dEntered() As Integer
    Property dFirstSale() As Integer
    Property dLastSale() As Integer
    Property lOrders() As Integer
    ''' <summary>
    ''' On interop the Decimal travels as an OLE CURRENCY, a 64-bit integer scaled by 10,000. Only
    ''' four decimal places survive, and values beyond about ±922 trillion cannot be converted. This
    ''' holds for every Currency-marshalled member below.
    ''' </summary>
    Property cNetSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cNetCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFixCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Takes one Integer index; the interface declares no bounds, so the valid range of x is left
    ''' to the implementer.
    ''' </summary>
    Property cCostAmts(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sClosed() As String
    Property sReport() As String
    Property sIncBBF() As String
    Property sRunBal() As String
    Property sCalYr() As String
    Property sNotes() As String
    ''' <summary>
    ''' Each of the four financial arrays takes two Integer indexes. lFinOrders holds Integer counts
    ''' and the other three hold Currency amounts; no bounds are declared.
    ''' </summary>
    Property lFinOrders(ByVal x As Integer, ByVal y As Integer) As Integer
    Property cFinSales(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sRecalc() As String
    Property lYTDFinOrders() As Integer
    Property cYTDFinSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cYTDFinCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cYTDFinFixed() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property lCodes() As Integer

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAMGRP
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required. FileName defaults to an empty string, OpenMode to btrOpen.Normal
    ''' and TrxID to eTrxIDs.eTrxNone.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean

    ''' <summary>
    ''' Key 0 is a single group value; SearchByKey0 and SearchByGroup take the same parameter, while
    ''' PopulateKey0 takes none.
    ''' </summary>
    Sub SearchByKey0(ByVal sGroup As String)
    Sub SearchByGroup(ByVal sGroup As String)
    Sub PopulateKey0()

    ''' <summary>
    ''' Key 1 takes summary first and group second, so callers must pass them in that order rather
    ''' than in the record's field order.
    ''' </summary>
    Sub SearchByKey1(ByVal sSummary As String, ByVal sGroup As String)
    Sub SearchBySummaryGroup(ByVal sSummary As String, ByVal sGroup As String)
    Sub PopulateKey1()

    ''' <summary>
    ''' Every Find variant defaults LockType to btrLock.None, so a read requests no lock unless the
    ''' caller passes one.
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
    ''' The parameter is the concrete MTAMGRP class, not the interface, so every implementer depends
    ''' on that type.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAMGRP) As Boolean
    Function Zap() As Boolean
End Interface

''' <summary>
''' Mirrors all field properties of IMTAMGRP with the same names, types and marshalling, but
''' declares no table operations; Clone returns this record type.
''' </summary>
Public Interface IMTAMGRPRecord

    Property sGroup() As String
    Property sSummary() As String
    Property sDesc() As String
    Property dEntered() As Integer
    Property dFirstSale() As Integer
    Property dLastSale() As Integer
    Property lOrders() As Integer
    Property cNetSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cNetCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFixCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCostAmts(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sClosed() As String
    Property sReport() As String
    Property sIncBBF() As String
    Property sRunBal() As String
    Property sCalYr() As String
    Property sNotes() As String
    Property lFinOrders(ByVal x As Integer, ByVal y As Integer) As Integer
    Property cFinSales(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sRecalc() As String
    Property lYTDFinOrders() As Integer
    Property cYTDFinSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cYTDFinCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cYTDFinFixed() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property lCodes() As Integer

    Function Clone() As IMTAMGRPRecord
End Interface
