Option Strict Off
Option Explicit On

''' <summary>
''' Engine base of the DTASXXX engines, whose record is BaseRecord. SearchByKeyN with no
''' values takes the key from the current record.
''' </summary>
Public MustInherit Class BaseRecordTable(Of R As {BtrieveRecord, New})
    Inherits NumberedKeysTable(Of R)

    ''' <summary>
    ''' Protected, so only derived engines such as DTASOHD and DTASPTOP can build it; the table name
    ''' and key strings pass to NumberedKeysTable unchanged and in the order given.
    ''' </summary>
    Protected Sub New(ByVal tableName As String, ByVal ParamArray keys As String())
        MyBase.New(tableName, keys)
    End Sub

    ''' <summary>
    ''' Exposes the engine's current record, Buf, typed as the concrete record class R, so callers
    ''' reach fields such as TASOHD.lSONum without a cast. Assigning it replaces the engine's
    ''' current record.
    ''' </summary>
    Public Property BaseRecord() As R
        Get
            Return Buf
        End Get
        Set(ByVal value As R)
            Buf = value
        End Set
    End Property

End Class

''' <summary>
''' Record base of the TASXXX records; Buffer is the record itself.
''' </summary>
Public MustInherit Class CoreRecord
    Inherits BtrieveRecord

    ''' <summary>
    ''' Returns the record itself, so reading Buffer and holding the record reach one object. The
    ''' declared type is CoreRecord, so a subclass's own fields need a cast to that subclass.
    ''' </summary>
    Public ReadOnly Property Buffer() As CoreRecord
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Passes source to the inherited CopyFrom on this record and adds nothing else; source may be
    ''' any BtrieveRecord, not only a CoreRecord.
    ''' </summary>
    Public Sub Moveto(ByVal source As BtrieveRecord)
        CopyFrom(source)
    End Sub

    ''' <summary>
    ''' RecordLength under another name, read-only here.
    ''' </summary>
    Public ReadOnly Property Length() As Integer
        Get
            Return RecordLength
        End Get
    End Property

    ''' <summary>
    ''' Returns the inherited CRC() value unchanged and computes nothing itself.
    ''' </summary>
    Public Function BuildCRC() As Integer
        Return CRC()
    End Function

End Class

''' <summary>
''' Engine of the MTASOHD table.
''' </summary>
Public Class DTASOHD
    Inherits BaseRecordTable(Of TASOHD)

    Public Sub New()
        ' Eleven key strings in argument order; in the MTACCAT engine the first string is key 0
        ' and the second key 1. sInvoiced appears in five keys and lSONum in four, once alone.
        ' Every name used is a property of TASOHD, so a renamed property must be renamed in these
        ' strings too.
        MyBase.New("MTASOHD", "sCCode", "sKeyType,sInvoiced,lSONum", "lSONum", "sCCode,sKeyType,sInvoiced,dSODate", "dExpShp", "sMarketCode", "sCCode,lSONum", "dSODate", "sInvoiced,sCCode", "sInvoiced,sSlsp", "sInvoiced,lSONum")
    End Sub

End Class

''' <summary>
''' Record of the MTASOHD table.
''' </summary>
Public Class TASOHD
    Inherits CoreRecord

    Public Property sCCode As String
    Public Property sInvoiced As String
    Public Property sType As String
    Public Property lSONum As Integer
    Public Property dSODate As Integer
    Public Property lLastInvNum As Integer
    Public Property dLstInv As Integer
    Public Property dLstShp As Integer
    Public Property dExpShp As Integer
    Public Property sInvName As String
    ''' <summary>
    ''' New String(20) {} makes 21 elements, indices 0 to 20. The initializer runs for each new
    ''' TASOHD, so every record gets its own address array.
    ''' </summary>
    Public Property sInvAddr As String() = New String(20) {}
    Public Property sInvPostCode As String
    Public Property sInvCountry As String
    Public Property sInvContact As String
    Public Property sInvEmail As String
    Public Property sInvECCode As String
    Public Property sShpCode As String
    Public Property sShpName As String
    ''' <summary>
    ''' Same 21-element shape as sInvAddr, also allocated for each record.
    ''' </summary>
    Public Property sShpAddr As String() = New String(20) {}
    Public Property sShpPostCode As String
    Public Property sShpCountry As String
    Public Property sShpContact As String
    Public Property sShpEmail As String
    Public Property sShpECCode As String
    Public Property sEDITransaction As String
    Public Property sPayVAT As String
    Public Property iTerms As Short
    Public Property sDesc As String
    Public Property sCustOrd As String
    Public Property sChgWho As String
    Public Property sByteAlign As String
    Public Property dChgDate As Integer
    Public Property lInvNum As Integer
    Public Property sngDiscPer As Single
    Public Property iDiscDays As Short
    Public Property iCopies As Short
    Public Property cServAmt As Decimal
    Public Property sPrintOrder As String
    Public Property sISDelTerms As String
    Public Property iISDelMode As Short
    Public Property sSlsp As String
    Public Property sUpdateStock As String
    Public Property sUserComplete As String
    Public Property sChgVAT As String
    Public Property lEDIVersion As Integer
    Public Property dPostDateTime As Double
    Public Property iCWOBank As Short
    Public Property sCWOPmtAction As String
    Public Property sCWOUnused As String
    Public Property dCWOPmtDate As Integer
    Public Property sCWORef As String
    Public Property sCWOChqNo As String
    Public Property dCWOChqDate As Integer
    Public Property sCWONote As String
    Public Property cCWOPmtAmt As Decimal
    Public Property cCWOInvAmt As Decimal
    Public Property cCWOAllocDisc As Decimal
    Public Property cCWOAllocCash As Decimal
    Public Property sSlip As String
    Public Property sMarketCode As String
    Public Property cOrdNetAmt As Decimal
    Public Property cOrdCostAmt As Decimal
    Public Property cOrdServAmt As Decimal
    Public Property cOrdSDiscAmt As Decimal
    Public Property cOrdVATAmt As Decimal
    Public Property sKeyType As String
    Public Property sXMLInvoice As String
    Public Property sInvType As String
    Public Property sIsIR35 As String
    Public Property sDiscMethod As String
    Public Property sProjectCode As String
    Public Property sCWOIsProtx As String
    Public Property sngOverallDisc As Single
    Public Property sIsRetailOrder As String
    Public Property cMaxRCSLAmt As Decimal
    Public Property cInvRCSLAmt As Decimal
    Public Property lCWOProtxLogID As Integer
    Public Property dExpPayDate As Integer
    Public Property cFCOrdNetAmt As Decimal
    Public Property cFCOrdVATAmt As Decimal
    Public Property cFCOrdDiscAmt As Decimal
    Public Property sFCCode As String
    Public Property dblFCRate As Double
    Public Property cFCCWOPmtAmt As Decimal
    Public Property cFCCWOInvAmt As Decimal
    Public Property cFCCWOAllocDisc As Decimal
    Public Property cFCCWOAllocCost As Decimal
    Public Property lOrdWeightInGrams As Integer

End Class

''' <summary>
''' Engine of the MTASPTOP table.
''' </summary>
Public Class DTASPTOP
    Inherits BaseRecordTable(Of TASPTOP)

    Public Sub New()
        ' Five keys: key 0 is sSlsPCode, and keys 1 to 4 each hold one of the four Decimal totals
        ' on its own. sUnused is in no key.
        MyBase.New("MTASPTOP", "sSlsPCode", "cYTDSales", "cYTDMargin", "cLifetimeSales", "cLifetimeMargin")
    End Sub

End Class

''' <summary>
''' Record of the MTASPTOP table.
''' </summary>
Public Class TASPTOP
    Inherits CoreRecord

    Public Property sSlsPCode As String
    Public Property cYTDSales As Decimal
    Public Property cYTDMargin As Decimal
    Public Property cLifetimeSales As Decimal
    Public Property cLifetimeMargin As Decimal
    Public Property sUnused As String

End Class
