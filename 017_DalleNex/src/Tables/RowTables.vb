Option Strict Off
Option Explicit On

''' <summary>
''' Engine base of the BTI_SRV_XXX engines, whose record is the row from GetDefault.
''' </summary>
Public MustInherit Class RowFile(Of R As {BtrieveRecord, New})
    Inherits NumberedKeysTable(Of R)

    Protected Sub New(ByVal tableName As String, ByVal ParamArray keys As String())
        MyBase.New(tableName, keys)
    End Sub

    Public ReadOnly Property GetDefault() As R
        Get
            Return Buf
        End Get
    End Property

    Public Sub SetRow(ByVal record As R)
        ' Only hands the record over; nothing is written until Insert or Update.
        Buf = record
    End Sub

End Class

''' <summary>
''' Record base of the row records; Record is the record itself.
''' </summary>
Public MustInherit Class RowRecord
    Inherits BtrieveRecord

    Public ReadOnly Property Record() As BtrieveRecord
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property RecordLen() As Integer
        Get
            Return RecordLength
        End Get
    End Property

End Class

''' <summary>
''' Engine of the MTACISTS table.
''' </summary>
Public Class BTI_SRV_MTTSF
    Inherits RowFile(Of CISTS)

    Public Sub New()
        MyBase.New("MTACISTS", "lNamID,dActiveDate")
    End Sub

End Class

''' <summary>
''' Record of the MTACISTS table.
''' </summary>
Public Class CISTS
    Inherits RowRecord

    Public Property lNamID As Integer
    Public Property dActiveDate As Integer
    Public Property sStatus As String

End Class

''' <summary>
''' Engine of the MTACISTX table.
''' </summary>
Public Class BTI_SRV_MTTRX
    Inherits RowFile(Of CISTRX)

    Public Sub New()
        MyBase.New("MTACISTX", "lPmtBatch", "lNamID,dPmtDate", "dRetDate,dPmtDate", "dPmtDate", "lNamID,sChqPrinted,dPmtDate")
    End Sub

End Class

''' <summary>
''' Record of the MTACISTX table.
''' </summary>
Public Class CISTRX
    Inherits RowRecord

    Public Property dRetDate As Integer
    Public Property lNamID As Integer
    Public Property sChqPrinted As String
    Public Property dPmtDate As Integer
    Public Property lPmtBatch As Integer
    Public Property sCode As String
    Public Property sVerificationStatus As String
    Public Property sVerificationRef As String
    Public Property sReturnRef As String
    Public Property sType As String
    Public Property sYEN As String
    Public Property sCountry As String
    Public Property sUTR As String
    Public Property sChgWho As String
    Public Property dChgDate As Integer
    Public Property lCISTreatment As Integer
    Public Property cGrossPmtAllocAmt As Decimal
    Public Property cVATAllocAmt As Decimal
    Public Property cCISOtherNonTaxableAllocAmt As Decimal
    Public Property cCISOtherTaxableAllocAmt As Decimal
    Public Property sngCISRate As Single
    Public Property cCISAmt As Decimal
    Public Property cDiscAmt As Decimal
    Public Property cCISLabourAllocAmt As Decimal
    Public Property cCISMaterialsAllocAmt As Decimal
    Public Property sPayMethod As String

End Class

''' <summary>
''' Engine of the MTACNTRY table.
''' </summary>
Public Class BTI_SRV_CNTRY
    Inherits RowFile(Of CNTRY)

    Public Sub New()
        MyBase.New("MTACNTRY", "sCode", "sECCode", "sISCode", "sName", "sECMemberState,sISCode")
    End Sub

End Class

''' <summary>
''' Record of the MTACNTRY table.
''' </summary>
Public Class CNTRY
    Inherits RowRecord

    Public Property sCode As String
    Public Property sECCode As String
    Public Property sISCode As String
    Public Property sName As String
    Public Property sNotes As String
    Public Property sVATNoMask As String
    Public Property sECMemberState As String

End Class

''' <summary>
''' Engine of the MTACOA table.
''' </summary>
Public Class BTI_SRV_COA
    Inherits RowFile(Of COA)

    Public Sub New()
        MyBase.New("MTACOA", "sCat,lNLAcct,sNLDept", "lNLAcct", "lNLAcct,sNLDept", "sDesc", "sNLDept,lNLAcct", "lUniqueID")
    End Sub

End Class

''' <summary>
''' Record of the MTACOA table.
''' </summary>
Public Class COA
    Inherits RowRecord

    Public Property lUniqueID As Integer
    Public Property sCat As String
    Public Property lNLAcct As Integer
    Public Property sNLDept As String
    Public Property sDesc As String
    Public Property sType As String
    Public Property sDC As String
    Public Property sClosed As String
    Public Property sCSIStatus As String
    Public Property lAnalType As Integer
    Public Property dtLastUpdate As Double
    Public Property cAmt As Decimal(,) = New Decimal(4, 14) {}
    Public Property cCrAmt As Decimal(,) = New Decimal(4, 14) {}
    Public Property cDrAmt As Decimal(,) = New Decimal(4, 14) {}
    Public Property cMinAmt As Decimal(,) = New Decimal(4, 14) {}
    Public Property cMaxAmt As Decimal(,) = New Decimal(4, 14) {}

End Class
