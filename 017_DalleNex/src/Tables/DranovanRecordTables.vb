Option Strict Off
Option Explicit On

''' <summary>
''' Engine base of the cDBMTASXXX engines, whose record comes from mCreateDranovanRecord.
''' </summary>
Public MustInherit Class DranovanRecordFile(Of R As {BtrieveRecord, New})
    Inherits NumberedKeysTable(Of R)

    ''' <summary>
    ''' Each string after the table name describes one key, and a comma inside a string joins fields
    ''' into a composite key. The strings are passed on unchanged in the order given, so that order
    ''' is the key order subclasses rely on.
    ''' </summary>
    Protected Sub New(ByVal tableName As String, ByVal ParamArray keys As String())
        MyBase.New(tableName, keys)
    End Sub

    ''' <summary>
    ''' Gives Buf as it stands; despite the name, no record is built here, so the result is whatever
    ''' Buf holds at the moment of the call.
    ''' </summary>
    Public ReadOnly Property mCreateDranovanRecord() As R
        Get
            Return Buf
        End Get
    End Property

    ''' <summary>
    ''' record is not checked, so Nothing is stored as given; set it before the Insert or Update
    ''' that should write it.
    ''' </summary>
    Public Sub mbSetRecord(ByVal record As R)
        ' Only hands the record over; nothing is written until Insert or Update.
        Buf = record
    End Sub

End Class

''' <summary>
''' Record base of the cDataXXX records; moBTIFields is the record itself.
''' Clone gives the record class itself.
''' </summary>
Public MustInherit Class DranovanRecord(Of T As BtrieveRecord)
    Inherits BtrieveRecord

    ''' <summary>
    ''' Returns Me typed as BtrieveRecord, so code written against the plain record base can take a
    ''' cDataXXX record without a cast.
    ''' </summary>
    Public ReadOnly Property moBTIFields() As BtrieveRecord
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Passes straight through to CRC on this record, so read it after the fields it should cover
    ''' have been set.
    ''' </summary>
    Public Function gCRC() As Integer
        Return CRC()
    End Function

    ''' <summary>
    ''' Shadows rather than overrides, so this typed copy is reached only through a variable of the
    ''' record type; through a BtrieveRecord variable the base Clone runs. CType throws
    ''' InvalidCastException if the base copy is not a T.
    ''' </summary>
    Public Shadows Function Clone() As T
        Return CType(MyBase.Clone(), T)
    End Function

End Class

''' <summary>
''' Engine of the MTASLIN table.
''' </summary>
Public Class cDBMTASLIN
    Inherits DranovanRecordFile(Of cDataLIN)

    Public Sub New()
        ' Nine keys in this order; dBatchDate appears in five of them, and every field named here
        ' is a cDataLIN property spelled as text.
        MyBase.New("MTASLIN", "sSlsp,dBatchDate,lInvNum", "sPMS,lInvNum,iInvLine", "sPCat,dBatchDate", "sPCode,dBatchDate", "lBatch,iBatchLine", "sPMS,lOrdNum,iOrdLine", "sPMS,sCode,dBatchDate", "sGMV", "sCode,sPCode,dBatchDate")
    End Sub

End Class

''' <summary>
''' Record of the MTASLIN table.
''' </summary>
Public Class cDataLIN
    Inherits DranovanRecord(Of cDataLIN)

    ''' <summary>
    ''' The thirteen names used in cDBMTASLIN's key strings (sCode, sSlsp, dBatchDate, lInvNum,
    ''' iInvLine, sPCat, sPCode, lBatch, iBatchLine, lOrdNum, iOrdLine, sPMS, sGMV) must keep
    ''' matching those strings if renamed.
    ''' </summary>
    Public Property sCode As String
    Public Property sSlsp As String
    Public Property sType As String
    Public Property sIO As String
    Public Property dBatchDate As Integer
    Public Property lInvNum As Integer
    Public Property iInvLine As Short
    Public Property sPCat As String
    Public Property sPCode As String
    Public Property sDesc As String
    Public Property sByteAlign As String
    Public Property cUnitPrice As Decimal
    Public Property cUnitCost As Decimal
    Public Property cLineDiscAmt As Decimal
    Public Property sngLineDiscPerc As Single
    Public Property sngOrdQty As Single
    Public Property sngTDQty As Single
    Public Property sngNowQty As Single
    Public Property sngBOQty As Single
    Public Property cCostAmt As Decimal
    Public Property cNetAmt As Decimal
    Public Property cVATAmt As Decimal
    Public Property sngVatRate As Single
    Public Property lBatch As Integer
    Public Property iBatchLine As Short
    Public Property sByteAlign2 As String
    Public Property lOrdNum As Integer
    Public Property iOrdLine As Short
    Public Property iVATRate As Short
    Public Property sPMS As String
    Public Property sCommission As String
    Public Property sGMV As String
    Public Property sChgWho As String
    Public Property sMarketCode As String
    Public Property sUserComplete As String
    Public Property sUpdatedStock As String
    Public Property dInvDate As Integer
    Public Property sGSType As String
    Public Property sIsRetailInvoice As String
    Public Property sIsRCSLItem As String
    Public Property cRetailUnitPrice As Decimal
    Public Property cFCRetailUnitPrice As Decimal
    Public Property cFCUnitPrice As Decimal
    Public Property cFCLineDiscAmt As Decimal
    Public Property cFCNetAmt As Decimal
    Public Property cFCVATAmt As Decimal
    Public Property lUnitWeightinGrams As Integer
    Public Property lUniqueID As Integer

End Class

''' <summary>
''' Engine of the MTASLSP table.
''' </summary>
Public Class cDBMTASLSP
    Inherits DranovanRecordFile(Of cDataLSP)

    Public Sub New()
        ' A single key on sCode, so cDataLSP has no other key to search by.
        MyBase.New("MTASLSP", "sCode")
    End Sub

End Class

''' <summary>
''' Record of the MTASLSP table.
''' </summary>
Public Class cDataLSP
    Inherits DranovanRecord(Of cDataLSP)

    Public Property sCode As String
    Public Property sName As String
    ''' <summary>
    ''' New String(20) {} gives indices 0 to 20, 21 entries, and the initializer runs per instance,
    ''' so each record starts with its own array.
    ''' </summary>
    Public Property sAddr As String() = New String(20) {}
    Public Property sPostcode As String
    Public Property sCountry As String
    Public Property sTelephone As String
    Public Property sMobile As String
    Public Property sEmail As String
    Public Property sAreaCov As String
    Public Property sCountryCov As String
    Public Property sCalcRate1SM As String
    Public Property sCalcRate2SM As String
    Public Property sReserved As String
    Public Property sngCommRate1 As Single
    Public Property sngCommRate2 As Single
    ''' <summary>
    ''' New Decimal(4, 14) {} is 5 rows by 15 columns, 75 zeros; the six two-dimensional arrays that
    ''' follow have the same shape, so one pair of loop bounds fits them all.
    ''' </summary>
    Public Property cQuota As Decimal(,) = New Decimal(4, 14) {}
    Public Property cSales As Decimal(,) = New Decimal(4, 14) {}
    Public Property cCost As Decimal(,) = New Decimal(4, 14) {}
    Public Property cMargin As Decimal(,) = New Decimal(4, 14) {}
    Public Property cComm As Decimal(,) = New Decimal(4, 14) {}
    Public Property sngCommPercSales As Single(,) = New Single(4, 14) {}
    Public Property sngCommPercMargin As Single(,) = New Single(4, 14) {}
    Public Property cYTDQuota As Decimal
    Public Property cYTDSales As Decimal
    Public Property cYTDCost As Decimal
    Public Property cYTDComm As Decimal

End Class
