' Declares the interop contract for a keyed table of summary records with a single key, plus a
' record-only shape with the same fields. IMTAMSUM pairs the field properties with Open and Close,
' key setup through SearchByKey0 or SearchBySummary, and eight Find variants. It also declares
' Update, Insert, ReIndex and Zap, each reporting its outcome as a Boolean. Compared with the
' group table, this contract has no date fields, no one-index cost array and no two-index order
' count. IMTAMSUMRecord keeps only the fields and Clone.
Imports System.Runtime.InteropServices
Public Interface IMTAMSUM

    Property sSummary() As String
    Property sDesc() As String
    Property lOrders() As Integer
    ''' <summary>
    ''' These Decimals marshal as OLE CURRENCY, so amounts keep four decimal places and must stay
    ''' within the 64-bit scaled range to convert.
    ''' </summary>
    Property cNetSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cNetCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFixCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sClosed() As String
    Property sReport() As String
    Property sIncBBF() As String
    Property sRunBal() As String
    Property sUnused() As String
    Property sNotes() As String
    ''' <summary>
    ''' Three two-index Currency arrays with no declared bounds; the only order count alongside them
    ''' is the single lYTDFinOrders value.
    ''' </summary>
    Property cFinSales(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sRecalc() As String
    Property lYTDFinOrders() As Integer
    Property cYTDFinSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cYTDFinCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cYTDFinFixed() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property lGroups() As Integer

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAMSUM
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required; the other arguments default to an empty file name, btrOpen.Normal
    ''' and eTrxIDs.eTrxNone.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean

    ''' <summary>
    ''' The only key is the summary value; SearchByKey0 and SearchBySummary take the same single
    ''' parameter.
    ''' </summary>
    Sub SearchByKey0(ByVal sSummary As String)
    Sub SearchBySummary(ByVal sSummary As String)
    Sub PopulateKey0()

    ''' <summary>
    ''' LockType defaults to btrLock.None on every Find variant, so no lock is requested unless the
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
    ''' The parameter is the concrete MTAMSUM class rather than the interface.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAMSUM) As Boolean
    Function Zap() As Boolean
End Interface

''' <summary>
''' Repeats every field property of IMTAMSUM with the same names, types and marshalling, without
''' table operations; Clone returns this record type.
''' </summary>
Public Interface IMTAMSUMRecord

    Property sSummary() As String
    Property sDesc() As String
    Property lOrders() As Integer
    Property cNetSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cNetCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFixCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sClosed() As String
    Property sReport() As String
    Property sIncBBF() As String
    Property sRunBal() As String
    Property sUnused() As String
    Property sNotes() As String
    Property cFinSales(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sRecalc() As String
    Property lYTDFinOrders() As Integer
    Property cYTDFinSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cYTDFinCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cYTDFinFixed() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property lGroups() As Integer

    Function Clone() As IMTAMSUMRecord
End Interface
