' Exposes one line record's fields and a keyed record file through the IMTASLIN interface by
' forwarding calls to two held objects. Field properties read and write obDranovan, while open,
' close, key search, navigation, insert, update and maintenance calls go to obTrx. After each Find
' call and after an insert, obDranovan is replaced with a new record from
' obTrx.mCreateDranovanRecord, so property values follow whatever obTrx last positioned on. Each
' key search comes as a pair of methods, one numbered and one descriptive, that reach the same
' obTrx method. Insert is the only path in this class that hands obDranovan to obTrx, through
' mbSetRecord.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

#Region "MTASLIN class for preserving existing applications"

''' <summary>
''' Wrapper with two parts: obTrx handles the file, key searches and navigation, and obDranovan is the
''' current record whose fields the properties read and write. Every property passes values straight
''' through with no checks or conversion.
''' </summary>
Public Class MTASLIN
    Implements IMTASLIN

    ''' <summary>
    ''' Assigned once in the constructor and never reassigned, so all file, key and navigation calls
    ''' on one instance go to the same object. Being Private, it is never touched by Clone or
    ''' InsertFromSimilarTable when they work with another instance.
    ''' </summary>
    Private obTrx As cDBMTASLIN
    ''' <summary>
    ''' Friend rather than Private so Clone and InsertFromSimilarTable can reach another MTASLIN's
    ''' record, which also lets any code in the assembly read or replace it. Because it is
    ''' reassigned after every Find and insert, a reference to it taken earlier by outside code may
    ''' no longer match the properties.
    ''' </summary>
    Friend obDranovan As cDataLIN

#Region " Construction / Destruction "
    Public Sub New()
        MyBase.New()
        Try
            ' obTrx must exist before the next line can ask it for a record, so these two steps
            ' cannot be swapped. If either throws, the Catch throws the exception on to the caller
            ' and no instance is returned.
            obTrx = New cDBMTASLIN
            obDranovan = obTrx.mCreateDranovanRecord
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region " Properties "
    ''' <summary>
    ''' Setters change obDranovan only. The only place this class hands obDranovan to obTrx is
    ''' InsertFromSimilarTable, and a Find call before that replaces obDranovan and drops the edit.
    ''' </summary>
    Public Property sCode() As String Implements IMTASLIN.sCode
        Get
            Return obDranovan.sCode
        End Get
        Set(ByVal Value As String)
            obDranovan.sCode = Value
        End Set
    End Property
    Public Property sSlsp() As String Implements IMTASLIN.sSlsp
        Get
            Return obDranovan.sSlsp
        End Get
        Set(ByVal Value As String)
            obDranovan.sSlsp = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTASLIN.sType
        Get
            Return obDranovan.sType
        End Get
        Set(ByVal Value As String)
            obDranovan.sType = Value
        End Set
    End Property
    Public Property sIO() As String Implements IMTASLIN.sIO
        Get
            Return obDranovan.sIO
        End Get
        Set(ByVal Value As String)
            obDranovan.sIO = Value
        End Set
    End Property
    ''' <summary>
    ''' Held as a plain Integer with no date conversion here. The same value forms the dBatchDate
    ''' part of keys 0, 2, 3, 6 and 8.
    ''' </summary>
    Public Property dBatchDate() As Integer Implements IMTASLIN.dBatchDate
        Get
            Return obDranovan.dBatchDate
        End Get
        Set(ByVal Value As Integer)
            obDranovan.dBatchDate = Value
        End Set
    End Property
    Public Property lInvNum() As Integer Implements IMTASLIN.lInvNum
        Get
            Return obDranovan.lInvNum
        End Get
        Set(ByVal Value As Integer)
            obDranovan.lInvNum = Value
        End Set
    End Property
    ''' <summary>
    ''' Short holds -32768 to 32767. A caller converting from Integer needs CShort, and
    ''' CShort(40000) throws OverflowException rather than wrapping.
    ''' </summary>
    Public Property iInvLine() As Short Implements IMTASLIN.iInvLine
        Get
            Return obDranovan.iInvLine
        End Get
        Set(ByVal Value As Short)
            obDranovan.iInvLine = Value
        End Set
    End Property
    Public Property sPCat() As String Implements IMTASLIN.sPCat
        Get
            Return obDranovan.sPCat
        End Get
        Set(ByVal Value As String)
            obDranovan.sPCat = Value
        End Set
    End Property
    Public Property sPCode() As String Implements IMTASLIN.sPCode
        Get
            Return obDranovan.sPCode
        End Get
        Set(ByVal Value As String)
            obDranovan.sPCode = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTASLIN.sDesc
        Get
            Return obDranovan.sDesc
        End Get
        Set(ByVal Value As String)
            obDranovan.sDesc = Value
        End Set
    End Property
    Public Property sByteAlign() As String Implements IMTASLIN.sByteAlign
        Get
            Return obDranovan.sByteAlign
        End Get
        Set(ByVal Value As String)
            obDranovan.sByteAlign = Value
        End Set
    End Property
    ''' <summary>
    ''' MarshalAs Currency only takes effect when the value crosses COM. There it becomes a 64-bit
    ''' integer scaled by 10,000, so four decimal places survive, e.g. 1.23456 arrives as 1.2346.
    ''' .NET callers get the Decimal unchanged.
    ''' </summary>
    Public Property cUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLIN.cUnitPrice
        Get
            Return obDranovan.cUnitPrice
        End Get
        Set(ByVal Value As Decimal)
            obDranovan.cUnitPrice = Value
        End Set
    End Property
    Public Property cUnitCost() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLIN.cUnitCost
        Get
            Return obDranovan.cUnitCost
        End Get
        Set(ByVal Value As Decimal)
            obDranovan.cUnitCost = Value
        End Set
    End Property
    Public Property cLineDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLIN.cLineDiscAmt
        Get
            Return obDranovan.cLineDiscAmt
        End Get
        Set(ByVal Value As Decimal)
            obDranovan.cLineDiscAmt = Value
        End Set
    End Property
    ''' <summary>
    ''' A Single keeps about seven significant digits, so 12.5 is stored exactly but 0.1 becomes the
    ''' nearest binary value. Nothing here rounds it.
    ''' </summary>
    Public Property sngLineDiscPerc() As Single Implements IMTASLIN.sngLineDiscPerc
        Get
            Return obDranovan.sngLineDiscPerc
        End Get
        Set(ByVal Value As Single)
            obDranovan.sngLineDiscPerc = Value
        End Set
    End Property
    ''' <summary>
    ''' The four quantity properties are independent Single values. Nothing in this class ties
    ''' ordered, TD, now and BO quantities together, so any relation between them is the caller's to
    ''' keep.
    ''' </summary>
    Public Property sngOrdQty() As Single Implements IMTASLIN.sngOrdQty
        Get
            Return obDranovan.sngOrdQty
        End Get
        Set(ByVal Value As Single)
            obDranovan.sngOrdQty = Value
        End Set
    End Property
    Public Property sngTDQty() As Single Implements IMTASLIN.sngTDQty
        Get
            Return obDranovan.sngTDQty
        End Get
        Set(ByVal Value As Single)
            obDranovan.sngTDQty = Value
        End Set
    End Property
    Public Property sngNowQty() As Single Implements IMTASLIN.sngNowQty
        Get
            Return obDranovan.sngNowQty
        End Get
        Set(ByVal Value As Single)
            obDranovan.sngNowQty = Value
        End Set
    End Property
    Public Property sngBOQty() As Single Implements IMTASLIN.sngBOQty
        Get
            Return obDranovan.sngBOQty
        End Get
        Set(ByVal Value As Single)
            obDranovan.sngBOQty = Value
        End Set
    End Property
    Public Property cCostAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLIN.cCostAmt
        Get
            Return obDranovan.cCostAmt
        End Get
        Set(ByVal Value As Decimal)
            obDranovan.cCostAmt = Value
        End Set
    End Property
    Public Property cNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLIN.cNetAmt
        Get
            Return obDranovan.cNetAmt
        End Get
        Set(ByVal Value As Decimal)
            obDranovan.cNetAmt = Value
        End Set
    End Property
    Public Property cVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLIN.cVATAmt
        Get
            Return obDranovan.cVATAmt
        End Get
        Set(ByVal Value As Decimal)
            obDranovan.cVATAmt = Value
        End Set
    End Property
    ''' <summary>
    ''' sngVatRate (Single) and iVATRate (Short) are separate fields. Setting one here does not
    ''' change the other.
    ''' </summary>
    Public Property sngVatRate() As Single Implements IMTASLIN.sngVatRate
        Get
            Return obDranovan.sngVatRate
        End Get
        Set(ByVal Value As Single)
            obDranovan.sngVatRate = Value
        End Set
    End Property
    ''' <summary>
    ''' Together with iBatchLine, lBatch forms key 4, the only key built from numbers alone.
    ''' </summary>
    Public Property lBatch() As Integer Implements IMTASLIN.lBatch
        Get
            Return obDranovan.lBatch
        End Get
        Set(ByVal Value As Integer)
            obDranovan.lBatch = Value
        End Set
    End Property
    Public Property iBatchLine() As Short Implements IMTASLIN.iBatchLine
        Get
            Return obDranovan.iBatchLine
        End Get
        Set(ByVal Value As Short)
            obDranovan.iBatchLine = Value
        End Set
    End Property
    Public Property sByteAlign2() As String Implements IMTASLIN.sByteAlign2
        Get
            Return obDranovan.sByteAlign2
        End Get
        Set(ByVal Value As String)
            obDranovan.sByteAlign2 = Value
        End Set
    End Property
    ''' <summary>
    ''' With sPMS, lOrdNum and iOrdLine form key 5.
    ''' </summary>
    Public Property lOrdNum() As Integer Implements IMTASLIN.lOrdNum
        Get
            Return obDranovan.lOrdNum
        End Get
        Set(ByVal Value As Integer)
            obDranovan.lOrdNum = Value
        End Set
    End Property
    Public Property iOrdLine() As Short Implements IMTASLIN.iOrdLine
        Get
            Return obDranovan.iOrdLine
        End Get
        Set(ByVal Value As Short)
            obDranovan.iOrdLine = Value
        End Set
    End Property
    Public Property iVATRate() As Short Implements IMTASLIN.iVATRate
        Get
            Return obDranovan.iVATRate
        End Get
        Set(ByVal Value As Short)
            obDranovan.iVATRate = Value
        End Set
    End Property
    ''' <summary>
    ''' sPMS leads keys 1, 5 and 6, so records sharing a value here group together in all three.
    ''' </summary>
    Public Property sPMS() As String Implements IMTASLIN.sPMS
        Get
            Return obDranovan.sPMS
        End Get
        Set(ByVal Value As String)
            obDranovan.sPMS = Value
        End Set
    End Property
    Public Property sCommission() As String Implements IMTASLIN.sCommission
        Get
            Return obDranovan.sCommission
        End Get
        Set(ByVal Value As String)
            obDranovan.sCommission = Value
        End Set
    End Property
    ''' <summary>
    ''' sGMV alone makes up key 7.
    ''' </summary>
    Public Property sGMV() As String Implements IMTASLIN.sGMV
        Get
            Return obDranovan.sGMV
        End Get
        Set(ByVal Value As String)
            obDranovan.sGMV = Value
        End Set
    End Property
    Public Property sChgWho() As String Implements IMTASLIN.sChgWho
        Get
            Return obDranovan.sChgWho
        End Get
        Set(ByVal Value As String)
            obDranovan.sChgWho = Value
        End Set
    End Property
    Public Property sMarketCode() As String Implements IMTASLIN.sMarketCode
        Get
            Return obDranovan.sMarketCode
        End Get
        Set(ByVal Value As String)
            obDranovan.sMarketCode = Value
        End Set
    End Property
    Public Property sUserComplete() As String Implements IMTASLIN.sUserComplete
        Get
            Return obDranovan.sUserComplete
        End Get
        Set(ByVal Value As String)
            obDranovan.sUserComplete = Value
        End Set
    End Property
    Public Property sUpdatedStock() As String Implements IMTASLIN.sUpdatedStock
        Get
            Return obDranovan.sUpdatedStock
        End Get
        Set(ByVal Value As String)
            obDranovan.sUpdatedStock = Value
        End Set
    End Property
    Public Property dInvDate() As Integer Implements IMTASLIN.dInvDate
        Get
            Return obDranovan.dInvDate
        End Get
        Set(ByVal Value As Integer)
            obDranovan.dInvDate = Value
        End Set
    End Property
    Public Property sGSType() As String Implements IMTASLIN.sGSType
        Get
            Return obDranovan.sGSType
        End Get
        Set(ByVal Value As String)
            obDranovan.sGSType = Value
        End Set
    End Property
    Public Property sIsRetailInvoice() As String Implements IMTASLIN.sIsRetailInvoice
        Get
            Return obDranovan.sIsRetailInvoice
        End Get
        Set(ByVal Value As String)
            obDranovan.sIsRetailInvoice = Value
        End Set
    End Property
    Public Property sIsRCSLItem() As String Implements IMTASLIN.sIsRCSLItem
        Get
            Return obDranovan.sIsRCSLItem
        End Get
        Set(ByVal Value As String)
            obDranovan.sIsRCSLItem = Value
        End Set
    End Property
    ''' <summary>
    ''' The cFC values are stored apart from their non-FC counterparts. No conversion runs between
    ''' them here, so setting cUnitPrice leaves cFCUnitPrice as it was.
    ''' </summary>
    Public Property cRetailUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLIN.cRetailUnitPrice
        Get
            Return obDranovan.cRetailUnitPrice
        End Get
        Set(ByVal Value As Decimal)
            obDranovan.cRetailUnitPrice = Value
        End Set
    End Property
    Public Property cFCRetailUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLIN.cFCRetailUnitPrice
        Get
            Return obDranovan.cFCRetailUnitPrice
        End Get
        Set(ByVal Value As Decimal)
            obDranovan.cFCRetailUnitPrice = Value
        End Set
    End Property
    Public Property cFCUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLIN.cFCUnitPrice
        Get
            Return obDranovan.cFCUnitPrice
        End Get
        Set(ByVal Value As Decimal)
            obDranovan.cFCUnitPrice = Value
        End Set
    End Property
    Public Property cFCLineDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLIN.cFCLineDiscAmt
        Get
            Return obDranovan.cFCLineDiscAmt
        End Get
        Set(ByVal Value As Decimal)
            obDranovan.cFCLineDiscAmt = Value
        End Set
    End Property
    Public Property cFCNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLIN.cFCNetAmt
        Get
            Return obDranovan.cFCNetAmt
        End Get
        Set(ByVal Value As Decimal)
            obDranovan.cFCNetAmt = Value
        End Set
    End Property
    Public Property cFCVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLIN.cFCVATAmt
        Get
            Return obDranovan.cFCVATAmt
        End Get
        Set(ByVal Value As Decimal)
            obDranovan.cFCVATAmt = Value
        End Set
    End Property
    ''' <summary>
    ''' An Integer here caps at 2,147,483,647 grams, and negative values are not rejected.
    ''' </summary>
    Public Property lUnitWeightinGrams() As Integer Implements IMTASLIN.lUnitWeightinGrams
        Get
            Return obDranovan.lUnitWeightinGrams
        End Get
        Set(ByVal Value As Integer)
            obDranovan.lUnitWeightinGrams = Value
        End Set
    End Property
    ''' <summary>
    ''' Read and written like any other field. Insert neither generates nor checks it in this class.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTASLIN.lUniqueID
        Get
            Return obDranovan.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            obDranovan.lUniqueID = Value
        End Set
    End Property
#End Region

    Public Function RecordLengthIsValid() As Boolean Implements IMTASLIN.RecordLengthIsValid
        ' Compares the length obTrx reports with the layout length of obDranovan. A Length of 200
        ' against a RecordLength of 198, for example, gives False.
        Return (obTrx.Length = obDranovan.RecordLength)
    End Function
    Public Function GetLastError() As Integer Implements IMTASLIN.GetLastError
        ' Find, update and open methods return only a Boolean. This forwards obTrx's own value,
        ' and nothing in this class sets or clears it.
        Return obTrx.GetLastError()
    End Function

    Public Function Clone() As IMTASLIN Implements IMTASLIN.Clone
        ' The New call runs the constructor, so the result gets its own fresh obTrx, which is not
        ' opened here, and only field values are carried across.
        Dim Table As New MTASLIN
        ' Copies the moBTIFields of this instance's current obDranovan into the new one. Edits
        ' made afterwards to either instance do not reach the other through this class.
        Table.obDranovan.moBTIFields.CopyFrom(obDranovan.moBTIFields)
        Return Table
    End Function

    ''' <summary>
    ''' Computed from obDranovan, so it follows the current buffer, which any find or insert replaces.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTASLIN.CRC
        Return obDranovan.gCRC()
    End Function

#Region " Database Methods "

    ''' <summary>
    ''' The values from here to Length come straight from obTrx and do not depend on obDranovan.
    ''' </summary>
    Public ReadOnly Property TableName() As String Implements IMTASLIN.TableName
        Get
            Return obTrx.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTASLIN.Count
        Get
            Return obTrx.Count
        End Get
    End Property

    ''' <summary>
    ''' RecordLengthIsValid compares this same value against obDranovan.RecordLength.
    ''' </summary>
    Public ReadOnly Property Length() As Integer Implements IMTASLIN.Length
        Get
            Return obTrx.Length
        End Get
    End Property

    ''' <summary>
    ''' obDranovan is not replaced after ReIndex, so the properties keep their previous values.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTASLIN.ReIndex
        Return obTrx.ReIndex()
    End Function

    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTASLIN.Open
        ' The optional defaults, an empty FileName, btrOpen.Normal and eTrxIDs.eTrxNone, are
        ' passed on unchanged.
        Return obTrx.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTASLIN.Close
        ' Close leaves obDranovan in place, so the properties still answer after the file is
        ' closed.
        Return obTrx.Close()
    End Function

#Region " Key 0  - roSlsp+dBatchDate+lInvNum "
    Public Sub SearchByKey0(ByVal sSlsp As String, ByVal dBatchDate As Integer, ByVal lInvNum As Integer) Implements IMTASLIN.SearchByKey0
        ' SearchBySlspBatchDateInvNum below makes the same call, so either name gives the same
        ' result. A search returns nothing and leaves obDranovan alone, so the properties change
        ' only after a Find call.
        obTrx.SearchByKey0(sSlsp, dBatchDate, lInvNum)
    End Sub
    Public Sub SearchBySlspBatchDateInvNum(ByVal sSlsp As String, ByVal dBatchDate As Integer, ByVal lInvNum As Integer) Implements IMTASLIN.SearchBySlspBatchDateInvNum
        obTrx.SearchByKey0(sSlsp, dBatchDate, lInvNum)
    End Sub
    Public Sub PopulateKey0() Implements IMTASLIN.PopulateKey0
        ' This class passes no values to any PopulateKey method, including none from obDranovan.
        obTrx.PopulateKey0()
    End Sub
#End Region

#Region " Key 1  - roPMS+lInvNum+iInvLine "
    Public Sub SearchByKey1(ByVal sPMS As String, ByVal lInvNum As Integer, ByVal iInvLine As Short) Implements IMTASLIN.SearchByKey1
        ' Key 1 starts with sPMS like keys 5 and 6, then adds the invoice number and line.
        obTrx.SearchByKey1(sPMS, lInvNum, iInvLine)
    End Sub
    Public Sub SearchByPMSInvNumInvLine(ByVal sPMS As String, ByVal lInvNum As Integer, ByVal iInvLine As Short) Implements IMTASLIN.SearchByPMSInvNumInvLine
        obTrx.SearchByKey1(sPMS, lInvNum, iInvLine)
    End Sub
    Public Sub PopulateKey1() Implements IMTASLIN.PopulateKey1
        obTrx.PopulateKey1()
    End Sub
#End Region

#Region " Key 2  - roPCat+dBatchDate"
    Public Sub SearchByKey2(ByVal sPCat As String, ByVal dBatchDate As Integer) Implements IMTASLIN.SearchByKey2
        ' Key 2 has two parts. The argument order matches the region label, PCat then BatchDate.
        obTrx.SearchByKey2(sPCat, dBatchDate)
    End Sub
    Public Sub SearchByPCatBatchDate(ByVal sPCat As String, ByVal dBatchDate As Integer) Implements IMTASLIN.SearchByPCatBatchDate
        obTrx.SearchByKey2(sPCat, dBatchDate)
    End Sub
    Public Sub PopulateKey2() Implements IMTASLIN.PopulateKey2
        obTrx.PopulateKey2()
    End Sub
#End Region

#Region " Key 3  - roPcode+dBatchDate"
    Public Sub SearchByKey3(ByVal sPCode As String, ByVal dBatchDate As Integer) Implements IMTASLIN.SearchByKey3
        ' Key 3 takes sPCode first, while key 8 puts sCode ahead of sPCode, so the two keys order
        ' records differently.
        obTrx.SearchByKey3(sPCode, dBatchDate)
    End Sub
    Public Sub SearchByPCodeBatchDate(ByVal sPCode As String, ByVal dBatchDate As Integer) Implements IMTASLIN.SearchByPCodeBatchDate
        obTrx.SearchByKey3(sPCode, dBatchDate)
    End Sub
    Public Sub PopulateKey3() Implements IMTASLIN.PopulateKey3
        obTrx.PopulateKey3()
    End Sub
#End Region

#Region " Key 4  - lBatch+iBatchLine"
    Public Sub SearchByKey4(ByVal lBatch As Integer, ByVal iBatchLine As Short) Implements IMTASLIN.SearchByKey4
        ' Key 4 uses only the two numeric batch fields, with no string part.
        obTrx.SearchByKey4(lBatch, iBatchLine)
    End Sub
    Public Sub SearchByBatchBatchLine(ByVal lBatch As Integer, ByVal iBatchLine As Short) Implements IMTASLIN.SearchByBatchBatchLine
        obTrx.SearchByKey4(lBatch, iBatchLine)
    End Sub
    Public Sub PopulateKey4() Implements IMTASLIN.PopulateKey4
        obTrx.PopulateKey4()
    End Sub
#End Region

#Region " Key 5  - roPMS+lOrdNum+iOrdLine "
    Public Sub SearchByKey5(ByVal sPMS As String, ByVal lOrdNum As Integer, ByVal iOrdLine As Short) Implements IMTASLIN.SearchByKey5
        ' Same sPMS prefix as key 1, but followed by order number and order line instead of
        ' invoice number and line.
        obTrx.SearchByKey5(sPMS, lOrdNum, iOrdLine)
    End Sub
    Public Sub SearchByPMSOrdNumOrdLine(ByVal sPMS As String, ByVal lOrdNum As Integer, ByVal iOrdLine As Short) Implements IMTASLIN.SearchByPMSOrdNumOrdLine
        obTrx.SearchByKey5(sPMS, lOrdNum, iOrdLine)
    End Sub
    Public Sub PopulateKey5() Implements IMTASLIN.PopulateKey5
        obTrx.PopulateKey5()
    End Sub
#End Region

#Region " Key 6  - roPMS+sCode+dBatchDate"
    Public Sub SearchByKey6(ByVal sPMS As String, ByVal sCode As String, ByVal dBatchDate As Integer) Implements IMTASLIN.SearchByKey6
        ' The argument order is sPMS, sCode, dBatchDate. Key 8's order differs, so the two search
        ' calls must not be mixed up.
        obTrx.SearchByKey6(sPMS, sCode, dBatchDate)
    End Sub
    Public Sub SearchByPMSCodeBatchDate(ByVal sPMS As String, ByVal sCode As String, ByVal dBatchDate As Integer) Implements IMTASLIN.SearchByPMSCodeBatchDate
        obTrx.SearchByKey6(sPMS, sCode, dBatchDate)
    End Sub
    Public Sub PopulateKey6() Implements IMTASLIN.PopulateKey6
        obTrx.PopulateKey6()
    End Sub
#End Region

#Region " Key 7  - roGMV"
    Public Sub SearchByKey7(ByVal sGMV As String) Implements IMTASLIN.SearchByKey7
        ' Key 7 has a single string part.
        obTrx.SearchByKey7(sGMV)
    End Sub
    Public Sub SearchByGMV(ByVal sGMV As String) Implements IMTASLIN.SearchByGMV
        obTrx.SearchByKey7(sGMV)
    End Sub
    Public Sub PopulateKey7() Implements IMTASLIN.PopulateKey7
        obTrx.PopulateKey7()
    End Sub
#End Region

#Region " Key 8  - roCode+roPCode+dBatchDate"
    Public Sub SearchByKey8(ByVal sCode As String, ByVal sPCode As String, ByVal dBatchDate As Integer) Implements IMTASLIN.SearchByKey8
        ' The key order is sCode, sPCode, dBatchDate, following the region label.
        obTrx.SearchByKey8(sCode, sPCode, dBatchDate)
    End Sub
    Public Sub SearchByCodePCodeBatchDate(ByVal sCode As String, ByVal sPCode As String, ByVal dBatchDate As Integer) Implements IMTASLIN.SearchByCodePCodeBatchDate
        obTrx.SearchByKey8(sCode, sPCode, dBatchDate)
    End Sub
    Public Sub PopulateKey8() Implements IMTASLIN.PopulateKey8
        obTrx.PopulateKey8()
    End Sub
#End Region

#Region " Record Navigation "

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLIN.FindLessOrEqual
        ' The result is captured from obTrx before the record swap on the next line, so the
        ' returned Boolean is the find's own outcome.
        FindLessOrEqual = obTrx.FindLessOrEqual(LockType)
        ' obDranovan is replaced after every find, whether it succeeded or not. Field edits made before
        ' the call are lost, and the properties then show whatever record obTrx holds.
        Me.obDranovan = obTrx.mCreateDranovanRecord
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLIN.FindLessThan
        ' Same pattern as FindLessOrEqual: the result is taken first, then obDranovan is swapped
        ' in from obTrx.
        FindLessThan = obTrx.FindLessThan(LockType)
        Me.obDranovan = obTrx.mCreateDranovanRecord
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLIN.FindLast
        ' LockType defaults to btrLock.None here and in every Find method, and is passed through
        ' unchanged.
        FindLast = obTrx.FindLast(LockType)
        Me.obDranovan = obTrx.mCreateDranovanRecord
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLIN.FindPrevious
        FindPrevious = obTrx.FindPrevious(LockType)
        Me.obDranovan = obTrx.mCreateDranovanRecord
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLIN.FindExact
        ' Like the other finds, obDranovan is replaced even when this returns False.
        FindExact = obTrx.FindExact(LockType)
        Me.obDranovan = obTrx.mCreateDranovanRecord
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLIN.FindNext
        FindNext = obTrx.FindNext(LockType)
        ' Each call replaces obDranovan, so a loop over FindNext sees a new record object on every
        ' pass.
        Me.obDranovan = obTrx.mCreateDranovanRecord
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLIN.FindFirst
        FindFirst = obTrx.FindFirst(LockType)
        Me.obDranovan = obTrx.mCreateDranovanRecord
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLIN.FindNearest
        FindNearest = obTrx.FindNearest(LockType)
        Me.obDranovan = obTrx.mCreateDranovanRecord
    End Function

#End Region

#Region " Update Methods "
    Public Function Update() As Boolean Implements IMTASLIN.Update
        ' Unlike Insert, no mbSetRecord call comes first, and obDranovan is left in place
        ' afterwards.
        Return obTrx.Update()
    End Function

    Public Function Insert() As Boolean Implements IMTASLIN.Insert
        ' Passing Me makes Insert identical to InsertFromSimilarTable(Me).
        Return InsertFromSimilarTable(Me)
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTASLIN) As Boolean Implements IMTASLIN.InsertFromSimilarTable
        ' A Nothing Table throws NullReferenceException here before obTrx is called. The record
        ' handed to obTrx comes from Table, which may be another instance.
        Call obTrx.mbSetRecord(Table.obDranovan.Clone)
        InsertFromSimilarTable = obTrx.Insert()
        ' Replaced whether the insert returned True or False. Table's own obDranovan is reassigned
        ' only when Table is Me.
        obDranovan = obTrx.mCreateDranovanRecord
    End Function

    Public Function Zap() As Boolean Implements IMTASLIN.Zap
        ' As with Update and ReIndex, obDranovan is not replaced, so the properties still show the
        ' last loaded values after the call.
        Return obTrx.Zap()
    End Function

#End Region

#End Region


End Class
#End Region
