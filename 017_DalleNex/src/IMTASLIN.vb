' Declares IMTASLIN, a table contract over a wide row with nine keys, and IMTASLINRecord, which
' carries the same fields plus Clone. Every amount exists twice: once as a plain
' Currency-marshalled Decimal and once with an FC prefix. Whole-number fields are either Integer
' or Short, and quantities and rates are Single. Each key from 0 to 8 has a numbered SearchByKeyN,
' a field-named alias with identical parameters, and a parameterless PopulateKeyN. The Find
' methods then navigate with an optional lock.
Option Strict Off
Option Explicit On

Imports System
Imports System.Runtime.InteropServices

Public Interface IMTASLIN

#Region "Properties"

    Property sCode() As String
    Property sSlsp() As String
    Property sType() As String
    Property sIO() As String
    ''' <summary>
    ''' dBatchDate and dInvDate are Integers, not Dates, so their encoding is left to implementers
    ''' and callers. dBatchDate appears in keys 0, 2, 3, 6 and 8.
    ''' </summary>
    Property dBatchDate() As Integer
    Property lInvNum() As Integer
    ''' <summary>
    ''' iInvLine, iBatchLine, iOrdLine and iVATRate are Short, so each is limited to -32768 through
    ''' 32767.
    ''' </summary>
    Property iInvLine() As Short
    Property sPCat() As String
    Property sPCode() As String
    Property sDesc() As String
    ''' <summary>
    ''' sByteAlign and sByteAlign2 are ordinary String properties. They sit between fields of other
    ''' types and are part of both contracts, so any field-by-field copy has to carry them too.
    ''' </summary>
    Property sByteAlign() As String
    Property cUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cUnitCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cLineDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Quantities, sngLineDiscPerc and sngVatRate are Single and hold about seven significant
    ''' digits. For example, 1234567.8 becomes 1234567.75.
    ''' </summary>
    Property sngLineDiscPerc() As Single
    Property sngOrdQty() As Single
    Property sngTDQty() As Single
    Property sngNowQty() As Single
    Property sngBOQty() As Single
    Property cCostAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' sngVatRate, a Single, and iVATRate, a Short, are separate fields, so a maintainer must keep
    ''' both in step when either changes.
    ''' </summary>
    Property sngVatRate() As Single
    Property lBatch() As Integer
    Property iBatchLine() As Short
    Property sByteAlign2() As String
    Property lOrdNum() As Integer
    Property iOrdLine() As Short
    Property iVATRate() As Short
    Property sPMS() As String
    Property sCommission() As String
    Property sGMV() As String
    Property sChgWho() As String
    Property sMarketCode() As String
    Property sUserComplete() As String
    Property sUpdatedStock() As String
    Property dInvDate() As Integer
    Property sGSType() As String
    Property sIsRetailInvoice() As String
    Property sIsRCSLItem() As String
    Property cRetailUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' The FC amounts mirror cRetailUnitPrice, cUnitPrice, cLineDiscAmt, cNetAmt and cVATAmt one
    ''' for one, each with the same Currency marshalling.
    ''' </summary>
    Property cFCRetailUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFCUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFCLineDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFCNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFCVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property lUnitWeightinGrams() As Integer
    ''' <summary>
    ''' lUniqueID is the last field and appears in none of the nine keys, so none of these search
    ''' methods looks rows up by it.
    ''' </summary>
    Property lUniqueID() As Integer

#End Region

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTASLIN
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean

    '# Database Consistency Checks
    '################################################
    '#  Functions added to all Database_Manager Tables and Interfaces
    Sub SearchByKey0(ByVal sSlsp As String, ByVal dBatchDate As Integer, ByVal lInvNum As Integer)
    ''' <summary>
    ''' Key 0 is sSlsp, dBatchDate, lInvNum. Keys 1 and 5 both start with sPMS, then take an invoice
    ''' or order number and line.
    ''' </summary>
    Sub SearchBySlspBatchDateInvNum(ByVal sSlsp As String, ByVal dBatchDate As Integer, ByVal lInvNum As Integer)
    Sub PopulateKey0()
    Sub SearchByKey1(ByVal sPMS As String, ByVal lInvNum As Integer, ByVal iInvLine As Short)
    Sub SearchByPMSInvNumInvLine(ByVal sPMS As String, ByVal lInvNum As Integer, ByVal iInvLine As Short)
    Sub PopulateKey1()
    ''' <summary>
    ''' Keys 2 and 3 pair one field, sPCat or sPCode, with dBatchDate.
    ''' </summary>
    Sub SearchByKey2(ByVal sPCat As String, ByVal dBatchDate As Integer)
    Sub SearchByPCatBatchDate(ByVal sPCat As String, ByVal dBatchDate As Integer)
    Sub PopulateKey2()
    Sub SearchByKey3(ByVal sPCode As String, ByVal dBatchDate As Integer)
    Sub SearchByPCodeBatchDate(ByVal sPCode As String, ByVal dBatchDate As Integer)
    Sub PopulateKey3()
    ''' <summary>
    ''' Key 4 is lBatch with iBatchLine and does not include sPMS or any date.
    ''' </summary>
    Sub SearchByKey4(ByVal lBatch As Integer, ByVal iBatchLine As Short)
    Sub SearchByBatchBatchLine(ByVal lBatch As Integer, ByVal iBatchLine As Short)
    Sub PopulateKey4()
    Sub SearchByKey5(ByVal sPMS As String, ByVal lOrdNum As Integer, ByVal iOrdLine As Short)
    Sub SearchByPMSOrdNumOrdLine(ByVal sPMS As String, ByVal lOrdNum As Integer, ByVal iOrdLine As Short)
    Sub PopulateKey5()
    ''' <summary>
    ''' Keys 6 and 8 both contain sCode and dBatchDate. Key 6 leads with sPMS, while key 8 puts
    ''' sPCode between them.
    ''' </summary>
    Sub SearchByKey6(ByVal sPMS As String, ByVal sCode As String, ByVal dBatchDate As Integer)
    Sub SearchByPMSCodeBatchDate(ByVal sPMS As String, ByVal sCode As String, ByVal dBatchDate As Integer)
    Sub PopulateKey6()
    ''' <summary>
    ''' Key 7 is the only single-field key here, taking sGMV alone.
    ''' </summary>
    Sub SearchByKey7(ByVal sGMV As String)
    Sub SearchByGMV(ByVal sGMV As String)
    Sub PopulateKey7()
    Sub SearchByKey8(ByVal sCode As String, ByVal sPCode As String, ByVal dBatchDate As Integer)
    Sub SearchByCodePCodeBatchDate(ByVal sCode As String, ByVal sPCode As String, ByVal dBatchDate As Integer)
    Sub PopulateKey8()

    ''' <summary>
    ''' None of the Find methods take key values, so the intended key has to be set through the
    ''' search or PopulateKey members before navigating.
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
    ''' InsertFromSimilarTable takes the concrete MTASLIN class rather than IMTASLIN.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTASLIN) As Boolean
    Function Zap() As Boolean

End Interface

''' <summary>
''' The record contract repeats all fields in the same order as the table contract. A new field has
''' to be added to both interfaces to keep them aligned.
''' </summary>
Public Interface IMTASLINRecord

#Region "Properties"

    Property sCode() As String
    Property sSlsp() As String
    Property sType() As String
    Property sIO() As String
    Property dBatchDate() As Integer
    Property lInvNum() As Integer
    Property iInvLine() As Short
    Property sPCat() As String
    Property sPCode() As String
    Property sDesc() As String
    Property sByteAlign() As String
    Property cUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cUnitCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cLineDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sngLineDiscPerc() As Single
    Property sngOrdQty() As Single
    Property sngTDQty() As Single
    Property sngNowQty() As Single
    Property sngBOQty() As Single
    Property cCostAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sngVatRate() As Single
    Property lBatch() As Integer
    Property iBatchLine() As Short
    Property sByteAlign2() As String
    Property lOrdNum() As Integer
    Property iOrdLine() As Short
    Property iVATRate() As Short
    Property sPMS() As String
    Property sCommission() As String
    Property sGMV() As String
    Property sChgWho() As String
    Property sMarketCode() As String
    Property sUserComplete() As String
    Property sUpdatedStock() As String
    Property dInvDate() As Integer
    Property sGSType() As String
    Property sIsRetailInvoice() As String
    Property sIsRCSLItem() As String
    Property cRetailUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFCRetailUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFCUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFCLineDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFCNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFCVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property lUnitWeightinGrams() As Integer
    Property lUniqueID() As Integer

#End Region

    ''' <summary>
    ''' Clone on the record returns IMTASLINRecord, while the table's Clone returns IMTASLIN.
    ''' </summary>
    Function Clone() As IMTASLINRecord

End Interface
