' Declares two contracts for one table. IMTARVAT joins the row's field properties to table
' operations: Open and Close on a data path, key search, cursor-style Find calls, and Insert,
' Update and Zap. IMTARVATRecord carries only the same fields plus Clone. Option Strict Off lets
' implementers and callers rely on implicit narrowing conversions and late binding. Every Decimal
' amount is marshalled as the COM Currency type, a 64-bit integer scaled by 10,000, so it keeps
' only four decimal places when it crosses into unmanaged code.
Option Strict Off
Option Explicit On


Imports System.Runtime.InteropServices

Public Interface IMTARVAT

#Region "Properties"

    Property lUniqueID() As Integer
    ''' <summary>
    ''' Currency marshalling keeps four decimal places. For example, 12.34567 reaches unmanaged code
    ''' as 12.3457, not as the full Decimal.
    ''' </summary>
    Property cCostAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sYEN() As String
    Property sCountry() As String
    Property sVATNum() As String
    Property cServAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' cNetAmt and cVATAmt are indexed by x, so one row holds several amounts of each kind. The
    ''' valid range of x is decided by the implementing class, not by this contract.
    ''' </summary>
    Property cNetAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cVATAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sIO() As String
    Property sGS() As String
    Property sHasRCSL() As String
    Property sIsCISTransaction() As String
    Property cRCSLAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCISLabourAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCISMaterialAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCISOtherTaxableAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

#End Region

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTARVAT
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required. FileName defaults to an empty string, OpenMode to btrOpen.Normal
    ''' and TrxID to eTrxIDs.eTrxNone, so Open(path) alone uses all three defaults.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean

    '# Database Consistency Checks
    '################################################
    '#  Functions added to all Database_Manager Tables and Interfaces
    Sub SearchByKey0(ByVal lUniqueID As Integer)
    ''' <summary>
    ''' SearchByUniqueID takes the same single Integer as SearchByKey0, giving a field-named alias
    ''' for key 0. PopulateKey0 takes no arguments.
    ''' </summary>
    Sub SearchByUniqueID(ByVal lUniqueID As Integer)
    Sub PopulateKey0()

    ''' <summary>
    ''' Each Find method takes only an optional lock type, which defaults to btrLock.None. No key
    ''' values are passed in, so the key they work from has to be set on the object beforehand.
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
    ''' InsertFromSimilarTable takes the concrete MTARVAT class rather than IMTARVAT, so callers
    ''' must hold that class itself, not just any implementer of the interface.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTARVAT) As Boolean
    Function Zap() As Boolean

End Interface

''' <summary>
''' This interface repeats every field, including the indexed cNetAmt and cVATAmt, but has none of
''' the table operations. Its Clone returns the record interface, not the table interface.
''' </summary>
Public Interface IMTARVATRecord
#Region "Properties"

    Property lUniqueID() As Integer
    Property cCostAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sYEN() As String
    Property sCountry() As String
    Property sVATNum() As String
    Property cServAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cNetAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cVATAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sIO() As String
    Property sGS() As String
    Property sHasRCSL() As String
    Property sIsCISTransaction() As String
    Property cRCSLAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCISLabourAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCISMaterialAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCISOtherTaxableAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal

#End Region

    Function Clone() As IMTARVATRecord

End Interface
