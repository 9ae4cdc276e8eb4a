' Declares the contract for a line record identified by a code, a type and a Short line number,
' with integer-typed dates, a batch, several Currency-marshalled amounts, a Single percentage and
' flag-like strings. IMTARADV adds open and close, two keyed searches, positioned finds and
' updates, while IMTARADVRecord keeps only the fields and Clone. Key 0 combines the code with the
' line number and key 1 is the batch. Each find, update and insert returns only a Boolean.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Public Interface IMTARADV

#Region "Properties"

    '// Properties applying to a table
    Property sCode() As String
    Property sType() As String
    ''' <summary>
    ''' Short, so a line number above 32767 cannot be stored, and it forms the second part of key 0.
    ''' </summary>
    Property iLine() As Short
    ''' <summary>
    ''' dRemDate, dInvDate, dDiscDueDate and dChgDate are Integer, not Date.
    ''' </summary>
    Property dRemDate() As Integer
    Property lBatch() As Integer
    Property dInvDate() As Integer
    Property dDiscDueDate() As Integer
    ''' <summary>
    ''' Each money field is marshalled as OLE CURRENCY, four implied decimal places in a 64-bit
    ''' integer, so 0.00005 cannot be represented exactly.
    ''' </summary>
    Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cAllocDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cAllocCashAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cRemBal() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cInvAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cVATContent() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Single, unlike the Currency-marshalled amounts around it, and the interface states no scale
    ''' for the percentage.
    ''' </summary>
    Property sngVATAppPerc() As Single
    Property sDesc() As String
    Property sChgWho() As String
    Property dChgDate() As Integer
    Property cChqAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sPrinted() As String
    Property sBACS() As String
    Property sDiscType() As String
    Property sTrxRef() As String

#End Region

#Region "Functions"

    '// Functions
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTARADV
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
    Sub SearchByKey0(ByVal sCode As String, ByVal iLine As Short)
    Sub SearchByCodeLine(ByVal sCode As String, ByVal iLine As Short)
    Sub PopulateKey0() '// for interface use by autoform
    Sub SearchByKey1(ByVal lBatch As Integer)
    Sub SearchByBatch(ByVal lBatch As Integer)
    Sub PopulateKey1() '// for interface use by autoform

    ''' <summary>
    ''' Each find takes an optional LockType defaulting to btrLock.None.
    ''' </summary>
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
    ''' Requires the concrete MTARADV class, so an IMTARADV reference needs a cast first.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTARADV) As Boolean
    Function Zap() As Boolean

#End Region

End Interface

''' <summary>
''' Carries the same twenty-two fields as IMTARADV, and its Clone returns IMTARADVRecord.
''' </summary>
Public Interface IMTARADVRecord

#Region "Properties"

    '// Properties applying to a table
    Property sCode() As String
    Property sType() As String
    Property iLine() As Short
    Property dRemDate() As Integer
    Property lBatch() As Integer
    Property dInvDate() As Integer
    Property dDiscDueDate() As Integer
    Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cAllocDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cAllocCashAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cRemBal() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cInvAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cVATContent() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sngVATAppPerc() As Single
    Property sDesc() As String
    Property sChgWho() As String
    Property dChgDate() As Integer
    Property cChqAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sPrinted() As String
    Property sBACS() As String
    Property sDiscType() As String
    Property sTrxRef() As String

#End Region

#Region "Functions"

    '// Functions
    Function Clone() As IMTARADVRecord

#End Region

End Interface
