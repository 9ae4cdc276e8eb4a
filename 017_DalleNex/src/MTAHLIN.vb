Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the invoice history table (MTAHLIN). The properties read and write the current record in
''' mClass, and database calls go through mFile.
''' </summary>
Public Class MTAHLIN
    Implements IMTAHLIN

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAHLIN

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAHLINFile

    ' Properties
    Public Property sPMS() As String Implements IMTAHLIN.sPMS
        Get
            ' Every property reads or writes the record object mClass currently points to. The
            ' constructor, each Find method and InsertFromSimilarTable rebind mClass, so values
            ' assigned before one of those calls are not seen through these properties afterwards.
            ' sPMS is the first part of the keys for SearchByKey0 and SearchByKey2.
            sPMS = Me.mClass.sPMS
        End Get
        Set(ByVal Value As String)
            Me.mClass.sPMS = Value
        End Set
    End Property
    ''' <summary>
    ''' Held as an Integer, not a Date, and passed through with no conversion; any meaning of the
    ''' number is left to mClass and its callers.
    ''' </summary>
    Public Property dInvDate() As Integer Implements IMTAHLIN.dInvDate
        Get
            dInvDate = Me.mClass.dInvDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dInvDate = Value
        End Set
    End Property
    ''' <summary>
    ''' lInvNum is the last part of both key 0 (with sPMS and lOrdNum) and key 2 (with sPMS and
    ''' sCode).
    ''' </summary>
    Public Property lInvNum() As Integer Implements IMTAHLIN.lInvNum
        Get
            lInvNum = Me.mClass.lInvNum
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lInvNum = Value
        End Set
    End Property
    Public Property dOrdDate() As Integer Implements IMTAHLIN.dOrdDate
        Get
            dOrdDate = Me.mClass.dOrdDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dOrdDate = Value
        End Set
    End Property
    ''' <summary>
    ''' lOrdNum is the middle part of key 0, between sPMS and lInvNum.
    ''' </summary>
    Public Property lOrdNum() As Integer Implements IMTAHLIN.lOrdNum
        Get
            lOrdNum = Me.mClass.lOrdNum
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lOrdNum = Value
        End Set
    End Property
    ''' <summary>
    ''' sSlsp is the first of the two parts taken by SearchByKey4.
    ''' </summary>
    Public Property sSlsp() As String Implements IMTAHLIN.sSlsp
        Get
            sSlsp = Me.mClass.sSlsp
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSlsp = Value
        End Set
    End Property
    ''' <summary>
    ''' sCode is the middle part of key 2, between sPMS and lInvNum.
    ''' </summary>
    Public Property sCode() As String Implements IMTAHLIN.sCode
        Get
            sCode = Me.mClass.sCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCode = Value
        End Set
    End Property
    Public Property sCategory() As String Implements IMTAHLIN.sCategory
        Get
            sCategory = Me.mClass.sCategory
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCategory = Value
        End Set
    End Property
    Public Property sTraderRef() As String Implements IMTAHLIN.sTraderRef
        Get
            sTraderRef = Me.mClass.sTraderRef
        End Get
        Set(ByVal Value As String)
            Me.mClass.sTraderRef = Value
        End Set
    End Property
    Public Property sInvName() As String Implements IMTAHLIN.sInvName
        Get
            sInvName = Me.mClass.sInvName
        End Get
        Set(ByVal Value As String)
            Me.mClass.sInvName = Value
        End Set
    End Property
    Public Property sInvPostCode() As String Implements IMTAHLIN.sInvPostCode
        Get
            sInvPostCode = Me.mClass.sInvPostCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sInvPostCode = Value
        End Set
    End Property
    Public Property sInvCountry() As String Implements IMTAHLIN.sInvCountry
        Get
            sInvCountry = Me.mClass.sInvCountry
        End Get
        Set(ByVal Value As String)
            Me.mClass.sInvCountry = Value
        End Set
    End Property
    Public Property sInvContact() As String Implements IMTAHLIN.sInvContact
        Get
            sInvContact = Me.mClass.sInvContact
        End Get
        Set(ByVal Value As String)
            Me.mClass.sInvContact = Value
        End Set
    End Property
    Public Property sInvEmail() As String Implements IMTAHLIN.sInvEmail
        Get
            sInvEmail = Me.mClass.sInvEmail
        End Get
        Set(ByVal Value As String)
            Me.mClass.sInvEmail = Value
        End Set
    End Property
    Public Property sInvECCode() As String Implements IMTAHLIN.sInvECCode
        Get
            sInvECCode = Me.mClass.sInvECCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sInvECCode = Value
        End Set
    End Property
    Public Property sInvVATNo() As String Implements IMTAHLIN.sInvVATNo
        Get
            sInvVATNo = Me.mClass.sInvVATNo
        End Get
        Set(ByVal Value As String)
            Me.mClass.sInvVATNo = Value
        End Set
    End Property
    Public Property sShpCode() As String Implements IMTAHLIN.sShpCode
        Get
            sShpCode = Me.mClass.sShpCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sShpCode = Value
        End Set
    End Property
    Public Property sShpName() As String Implements IMTAHLIN.sShpName
        Get
            sShpName = Me.mClass.sShpName
        End Get
        Set(ByVal Value As String)
            Me.mClass.sShpName = Value
        End Set
    End Property
    ''' <summary>
    ''' x is passed to mClass.sShpAddr unchecked, in both the getter and the setter. Which indexes
    ''' are valid, and what happens outside that range, is decided by mClass and not here.
    ''' </summary>
    Public Property sShpAddr(ByVal x As Integer) As String Implements IMTAHLIN.sShpAddr
        Get
            sShpAddr = Me.mClass.sShpAddr(x)
        End Get
        Set(ByVal Value As String)
            Me.mClass.sShpAddr(x) = Value
        End Set
    End Property
    Public Property sShpPostCode() As String Implements IMTAHLIN.sShpPostCode
        Get
            sShpPostCode = Me.mClass.sShpPostCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sShpPostCode = Value
        End Set
    End Property
    Public Property sShpCountry() As String Implements IMTAHLIN.sShpCountry
        Get
            sShpCountry = Me.mClass.sShpCountry
        End Get
        Set(ByVal Value As String)
            Me.mClass.sShpCountry = Value
        End Set
    End Property
    Public Property sShpContact() As String Implements IMTAHLIN.sShpContact
        Get
            sShpContact = Me.mClass.sShpContact
        End Get
        Set(ByVal Value As String)
            Me.mClass.sShpContact = Value
        End Set
    End Property
    Public Property sShpEmail() As String Implements IMTAHLIN.sShpEmail
        Get
            sShpEmail = Me.mClass.sShpEmail
        End Get
        Set(ByVal Value As String)
            Me.mClass.sShpEmail = Value
        End Set
    End Property
    Public Property sShpECCode() As String Implements IMTAHLIN.sShpECCode
        Get
            sShpECCode = Me.mClass.sShpECCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sShpECCode = Value
        End Set
    End Property
    Public Property sISDelTerms() As String Implements IMTAHLIN.sISDelTerms
        Get
            sISDelTerms = Me.mClass.sISDelTerms
        End Get
        Set(ByVal Value As String)
            Me.mClass.sISDelTerms = Value
        End Set
    End Property
    Public Property sByteAlign1() As String Implements IMTAHLIN.sByteAlign1
        Get
            sByteAlign1 = Me.mClass.sByteAlign1
        End Get
        Set(ByVal Value As String)
            Me.mClass.sByteAlign1 = Value
        End Set
    End Property
    ''' <summary>
    ''' The MarshalAs attribute makes this Decimal cross COM interop as an OLE Currency, a 64-bit
    ''' integer scaled by 10,000, so only four decimal places survive. For example, 1.5 travels as
    ''' 15000. The other Currency-marked amounts in this class behave the same way.
    ''' </summary>
    Public Property cFCNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAHLIN.cFCNetAmt
        Get
            cFCNetAmt = Me.mClass.cFCNetAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cFCNetAmt = Value
        End Set
    End Property
    Public Property cFCVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAHLIN.cFCVATAmt
        Get
            cFCVATAmt = Me.mClass.cFCVATAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cFCVATAmt = Value
        End Set
    End Property
    Public Property cFCDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAHLIN.cFCDiscAmt
        Get
            cFCDiscAmt = Me.mClass.cFCDiscAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cFCDiscAmt = Value
        End Set
    End Property
    ''' <summary>
    ''' Unlike the amounts around it, this rate is a plain Double and carries no Currency
    ''' marshalling, so it is not limited to four decimal places.
    ''' </summary>
    Public Property dblFCRate() As Double Implements IMTAHLIN.dblFCRate
        Get
            dblFCRate = Me.mClass.dblFCRate
        End Get
        Set(ByVal Value As Double)
            Me.mClass.dblFCRate = Value
        End Set
    End Property
    Public Property sFCCode() As String Implements IMTAHLIN.sFCCode
        Get
            sFCCode = Me.mClass.sFCCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sFCCode = Value
        End Set
    End Property
    Public Property sByteAlign2() As String Implements IMTAHLIN.sByteAlign2
        Get
            sByteAlign2 = Me.mClass.sByteAlign2
        End Get
        Set(ByVal Value As String)
            Me.mClass.sByteAlign2 = Value
        End Set
    End Property
    Public Property sEDITransaction() As String Implements IMTAHLIN.sEDITransaction
        Get
            sEDITransaction = Me.mClass.sEDITransaction
        End Get
        Set(ByVal Value As String)
            Me.mClass.sEDITransaction = Value
        End Set
    End Property
    Public Property sVATCalcLT() As String Implements IMTAHLIN.sVATCalcLT
        Get
            sVATCalcLT = Me.mClass.sVATCalcLT
        End Get
        Set(ByVal Value As String)
            Me.mClass.sVATCalcLT = Value
        End Set
    End Property
    Public Property sUpdateStock() As String Implements IMTAHLIN.sUpdateStock
        Get
            sUpdateStock = Me.mClass.sUpdateStock
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUpdateStock = Value
        End Set
    End Property
    Public Property sCWO() As String Implements IMTAHLIN.sCWO
        Get
            sCWO = Me.mClass.sCWO
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCWO = Value
        End Set
    End Property
    Public Property sCommSM() As String Implements IMTAHLIN.sCommSM
        Get
            sCommSM = Me.mClass.sCommSM
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCommSM = Value
        End Set
    End Property
    ''' <summary>
    ''' Marshalled as Currency like cFCNetAmt, so the same four-decimal limit applies.
    ''' </summary>
    Public Property cCommAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAHLIN.cCommAmt
        Get
            cCommAmt = Me.mClass.cCommAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cCommAmt = Value
        End Set
    End Property
    ''' <summary>
    ''' A Single keeps roughly seven significant digits; a percentage stored here may not read back
    ''' exactly as the decimal value that was assigned.
    ''' </summary>
    Public Property sngCommPerc() As Single Implements IMTAHLIN.sngCommPerc
        Get
            sngCommPerc = Me.mClass.sngCommPerc
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngCommPerc = Value
        End Set
    End Property
    ''' <summary>
    ''' dBatchDate is the middle part of key 3 and the last part of key 4.
    ''' </summary>
    Public Property dBatchDate() As Integer Implements IMTAHLIN.dBatchDate
        Get
            dBatchDate = Me.mClass.dBatchDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dBatchDate = Value
        End Set
    End Property
    ''' <summary>
    ''' lBatch is the whole of key 1 and the last part of key 3.
    ''' </summary>
    Public Property lBatch() As Integer Implements IMTAHLIN.lBatch
        Get
            lBatch = Me.mClass.lBatch
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lBatch = Value
        End Set
    End Property
    Public Property sngDiscPer() As Single Implements IMTAHLIN.sngDiscPer
        Get
            sngDiscPer = Me.mClass.sngDiscPer
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngDiscPer = Value
        End Set
    End Property
    Public Property iDiscDays() As Short Implements IMTAHLIN.iDiscDays
        Get
            iDiscDays = Me.mClass.iDiscDays
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iDiscDays = Value
        End Set
    End Property
    Public Property iCopies() As Short Implements IMTAHLIN.iCopies
        Get
            iCopies = Me.mClass.iCopies
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iCopies = Value
        End Set
    End Property
    ''' <summary>
    ''' cCostAmt, cNetAmt, cServAmt, cVATAmt and cSDiscAmt all carry the same Currency marshalling
    ''' as the foreign-currency amounts above.
    ''' </summary>
    Public Property cCostAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAHLIN.cCostAmt
        Get
            cCostAmt = Me.mClass.cCostAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cCostAmt = Value
        End Set
    End Property
    Public Property cNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAHLIN.cNetAmt
        Get
            cNetAmt = Me.mClass.cNetAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cNetAmt = Value
        End Set
    End Property
    Public Property cServAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAHLIN.cServAmt
        Get
            cServAmt = Me.mClass.cServAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cServAmt = Value
        End Set
    End Property
    Public Property cVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAHLIN.cVATAmt
        Get
            cVATAmt = Me.mClass.cVATAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cVATAmt = Value
        End Set
    End Property
    Public Property cSDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAHLIN.cSDiscAmt
        Get
            cSDiscAmt = Me.mClass.cSDiscAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cSDiscAmt = Value
        End Set
    End Property
    Public Property iISDelMode() As Short Implements IMTAHLIN.iISDelMode
        Get
            iISDelMode = Me.mClass.iISDelMode
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iISDelMode = Value
        End Set
    End Property
    ''' <summary>
    ''' sMarketCode is the first part of key 3, ahead of dBatchDate and lBatch.
    ''' </summary>
    Public Property sMarketCode() As String Implements IMTAHLIN.sMarketCode
        Get
            sMarketCode = Me.mClass.sMarketCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sMarketCode = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTAHLIN.sType
        Get
            sType = Me.mClass.sType
        End Get
        Set(ByVal Value As String)
            Me.mClass.sType = Value
        End Set
    End Property
    Public Property sOptInvType() As String Implements IMTAHLIN.sOptInvType
        Get
            sOptInvType = Me.mClass.sOptInvType
        End Get
        Set(ByVal Value As String)
            Me.mClass.sOptInvType = Value
        End Set
    End Property
    Public Property sOptPrtCodes() As String Implements IMTAHLIN.sOptPrtCodes
        Get
            sOptPrtCodes = Me.mClass.sOptPrtCodes
        End Get
        Set(ByVal Value As String)
            Me.mClass.sOptPrtCodes = Value
        End Set
    End Property
    Public Property sOptPrtVATCol() As String Implements IMTAHLIN.sOptPrtVATCol
        Get
            sOptPrtVATCol = Me.mClass.sOptPrtVATCol
        End Get
        Set(ByVal Value As String)
            Me.mClass.sOptPrtVATCol = Value
        End Set
    End Property
    Public Property sOptPrtHeadPos() As String Implements IMTAHLIN.sOptPrtHeadPos
        Get
            sOptPrtHeadPos = Me.mClass.sOptPrtHeadPos
        End Get
        Set(ByVal Value As String)
            Me.mClass.sOptPrtHeadPos = Value
        End Set
    End Property
    Public Property sOptPrtShowBox() As String Implements IMTAHLIN.sOptPrtShowBox
        Get
            sOptPrtShowBox = Me.mClass.sOptPrtShowBox
        End Get
        Set(ByVal Value As String)
            Me.mClass.sOptPrtShowBox = Value
        End Set
    End Property
    Public Property sOptPrtShowCWO() As String Implements IMTAHLIN.sOptPrtShowCWO
        Get
            sOptPrtShowCWO = Me.mClass.sOptPrtShowCWO
        End Get
        Set(ByVal Value As String)
            Me.mClass.sOptPrtShowCWO = Value
        End Set
    End Property
    Public Property sOptPrtLineDisc() As String Implements IMTAHLIN.sOptPrtLineDisc
        Get
            sOptPrtLineDisc = Me.mClass.sOptPrtLineDisc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sOptPrtLineDisc = Value
        End Set
    End Property
    Public Property sOptPrtVATDetail() As String Implements IMTAHLIN.sOptPrtVATDetail
        Get
            sOptPrtVATDetail = Me.mClass.sOptPrtVATDetail
        End Get
        Set(ByVal Value As String)
            Me.mClass.sOptPrtVATDetail = Value
        End Set
    End Property
    Public Property sIsIR35Trx() As String Implements IMTAHLIN.sIsIR35Trx
        Get
            sIsIR35Trx = Me.mClass.sIsIR35Trx
        End Get
        Set(ByVal Value As String)
            Me.mClass.sIsIR35Trx = Value
        End Set
    End Property
    Public Property sDiscMethod() As String Implements IMTAHLIN.sDiscMethod
        Get
            sDiscMethod = Me.mClass.sDiscMethod
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDiscMethod = Value
        End Set
    End Property
    ''' <summary>
    ''' Another Single, with the same precision limit as sngCommPerc and sngDiscPer.
    ''' </summary>
    Public Property sngOverallDisc() As Single Implements IMTAHLIN.sngOverallDisc
        Get
            sngOverallDisc = Me.mClass.sngOverallDisc
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngOverallDisc = Value
        End Set
    End Property
    Public Property sIsRetailInvoice() As String Implements IMTAHLIN.sIsRetailInvoice
        Get
            sIsRetailInvoice = Me.mClass.sIsRetailInvoice
        End Get
        Set(ByVal Value As String)
            Me.mClass.sIsRetailInvoice = Value
        End Set
    End Property
    Public Property sProjectCode() As String Implements IMTAHLIN.sProjectCode
        Get
            sProjectCode = Me.mClass.sProjectCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sProjectCode = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTAHLIN.sDesc
        Get
            sDesc = Me.mClass.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDesc = Value
        End Set
    End Property
    Public Property sByteAlign3() As String Implements IMTAHLIN.sByteAlign3
        Get
            sByteAlign3 = Me.mClass.sByteAlign3
        End Get
        Set(ByVal Value As String)
            Me.mClass.sByteAlign3 = Value
        End Set
    End Property
    ''' <summary>
    ''' An Integer passed through unchanged, with no unit conversion in this class.
    ''' </summary>
    Public Property lShipWeightInGrams() As Integer Implements IMTAHLIN.lShipWeightInGrams
        Get
            lShipWeightInGrams = Me.mClass.lShipWeightInGrams
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lShipWeightInGrams = Value
        End Set
    End Property
    Public Property sUnused() As String Implements IMTAHLIN.sUnused
        Get
            sUnused = Me.mClass.sUnused
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUnused = Value
        End Set
    End Property
    ''' <summary>
    ''' Unlike MTAFILE, where lUniqueID has its own search key, no search method here takes
    ''' lUniqueID.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTAHLIN.lUniqueID
        Get
            lUniqueID = Me.mClass.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lUniqueID = Value
        End Set
    End Property

    Public Sub New()
        ' mFile is created first because mClass is bound to that object's buffer. Opening the file
        ' is left to Open.
        Me.mFile = New MTAHLINFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAHLIN.RecordLengthIsValid
        ' True only when mFile.Length equals the RecordLength of the current record object. For
        ' example, 512 and 512 gives True, while 512 and 508 gives False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAHLIN.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTAHLIN Implements IMTAHLIN.Clone
        ' Built through New, so the copy has its own mFile and mClass and only the record contents
        ' are shared.
        Dim NewTable As New MTAHLIN
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAHLIN.CRC
        ' Computed from the record mClass points to when called; after a Find, that is the record
        ' just fetched.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAHLIN.TableName
        Get
            ' TableName, Count and Length are read-only pass-throughs of mFile's values.
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAHLIN.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAHLIN.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAHLIN.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAHLIN.Open
        ' Each optional argument reaches mFile unchanged. FileName defaults to "", OpenMode to
        ' btrOpen.Normal and TrxID to eTrxNone.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAHLIN.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal sPMS As String, ByVal lOrdNum As Integer, ByVal lInvNum As Integer) Implements IMTAHLIN.SearchByKey0
        ' SearchByKey0 and SearchByPMSOrdNumInvNum both go to mFile.SearchByKey0 with the key
        ' parts in the order sPMS, lOrdNum, lInvNum. No search method here returns a result or
        ' rebinds mClass; a following Find call does.
        Me.mFile.SearchByKey0(sPMS, lOrdNum, lInvNum)
    End Sub
    Public Sub SearchByPMSOrdNumInvNum(ByVal sPMS As String, ByVal lOrdNum As Integer, ByVal lInvNum As Integer) Implements IMTAHLIN.SearchByPMSOrdNumInvNum
        Me.mFile.SearchByKey0(sPMS, lOrdNum, lInvNum)
    End Sub
    Public Sub PopulateKey0() Implements IMTAHLIN.PopulateKey0
        ' Takes no arguments and leaves mClass as it is; all of its work happens inside mFile.
        Me.mFile.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal lBatch As Integer) Implements IMTAHLIN.SearchByKey1
        ' Key 1 has a single part, so SearchByBatch and this method take only the batch number.
        Me.mFile.SearchByKey1(lBatch)
    End Sub
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTAHLIN.SearchByBatch
        Me.mFile.SearchByKey1(lBatch)
    End Sub
    Public Sub PopulateKey1() Implements IMTAHLIN.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    Public Sub SearchByKey2(ByVal sPMS As String, ByVal sCode As String, ByVal lInvNum As Integer) Implements IMTAHLIN.SearchByKey2
        ' The parameter order is sPMS, sCode, lInvNum. This differs from key 0, where the order
        ' number sits in the middle.
        Me.mFile.SearchByKey2(sPMS, sCode, lInvNum)
    End Sub
    Public Sub SearchByPMSCodeInvNum(ByVal sPMS As String, ByVal sCode As String, ByVal lInvNum As Integer) Implements IMTAHLIN.SearchByPMSCodeInvNum
        Me.mFile.SearchByKey2(sPMS, sCode, lInvNum)
    End Sub
    Public Sub PopulateKey2() Implements IMTAHLIN.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub
    Public Sub SearchByKey3(ByVal sMarketCode As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer) Implements IMTAHLIN.SearchByKey3
        ' SearchByMarketCodeBatchDateBatch is the alias for this three-part key: market code,
        ' batch date, then batch number.
        Me.mFile.SearchByKey3(sMarketCode, dBatchDate, lBatch)
    End Sub
    Public Sub SearchByMarketCodeBatchDateBatch(ByVal sMarketCode As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer) Implements IMTAHLIN.SearchByMarketCodeBatchDateBatch
        Me.mFile.SearchByKey3(sMarketCode, dBatchDate, lBatch)
    End Sub
    Public Sub PopulateKey3() Implements IMTAHLIN.PopulateKey3
        Me.mFile.PopulateKey3()
    End Sub
    Public Sub SearchByKey4(ByVal sSlsp As String, ByVal dBatchDate As Integer) Implements IMTAHLIN.SearchByKey4
        ' Key 4 has only two parts, salesperson and batch date. SearchBySlspBatchDate is its
        ' alias.
        Me.mFile.SearchByKey4(sSlsp, dBatchDate)
    End Sub
    Public Sub SearchBySlspBatchDate(ByVal sSlsp As String, ByVal dBatchDate As Integer) Implements IMTAHLIN.SearchBySlspBatchDate
        Me.mFile.SearchByKey4(sSlsp, dBatchDate)
    End Sub
    Public Sub PopulateKey4() Implements IMTAHLIN.PopulateKey4
        Me.mFile.PopulateKey4()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAHLIN.FindLessOrEqual
        ' The Boolean comes straight from mFile. mClass is rebound afterwards regardless of the
        ' result, so after a False return the properties reflect whatever mFile's buffer holds.
        ' Every Find method below follows the same two steps, with LockType defaulting to
        ' btrLock.None.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAHLIN.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAHLIN.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAHLIN.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAHLIN.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAHLIN.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAHLIN.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAHLIN.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTAHLIN.Update
        ' Nothing is passed from mClass here; Update works on the buffer mFile already holds. That
        ' is the buffer mClass was last bound to by the constructor, a Find or an insert.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAHLIN.Insert
        ' Inserting this instance's own record goes through InsertFromSimilarTable with Me, so
        ' there is a single insert path.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAHLIN) As Boolean Implements IMTAHLIN.InsertFromSimilarTable
        ' Takes the concrete MTAHLIN type so the Friend mClass of the source can be read. The
        ' source record is cloned before mFile takes it as its buffer, so the source instance
        ' keeps its own object. When Table is Me, mClass is then rebound to mFile's buffer,
        ' replacing the object the properties used before.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAHLIN.Zap
        ' The result of mFile.Zap is returned unchanged.
        Zap = Me.mFile.Zap()
    End Function
End Class
