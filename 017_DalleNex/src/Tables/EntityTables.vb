Option Strict Off
Option Explicit On

''' <summary>
''' Engine base of the TASXXX_BtrieveModule engines, whose record is the entity record.
''' SetKeyN sets key N from the values given, or from the current record when none are given.
''' </summary>
Public MustInherit Class EntityModule(Of R As {BtrieveRecord, New})
    Inherits BtrieveTable(Of R)

    Protected Sub New(ByVal tableName As String, ByVal ParamArray keys As String())
        MyBase.New(tableName, keys)
    End Sub

    Public ReadOnly Property GetEntityRecord() As R
        Get
            Return Buf
        End Get
    End Property

    Public Sub SetEntityRecord(ByVal record As R)
        ' Only hands the record over; nothing is written until Insert or Update.
        Buf = record
    End Sub

End Class

''' <summary>
''' Record base of the TASXXX_EntityRecord records; Record is the record itself.
''' Clone gives the record class itself.
''' </summary>
Public MustInherit Class EntityRecord(Of T As BtrieveRecord)
    Inherits BtrieveRecord

    Public ReadOnly Property Record() As EntityRecord(Of T)
        Get
            Return Me
        End Get
    End Property

    Public Sub PopulateFromRecord(ByVal source As BtrieveRecord)
        CopyFrom(source)
    End Sub

    Public ReadOnly Property Length() As Integer
        Get
            Return RecordLength
        End Get
    End Property

    Public Function Calculate_CRC() As Integer
        Return CRC()
    End Function

    Public Shadows Function Clone() As T
        Return CType(MyBase.Clone(), T)
    End Function

End Class

''' <summary>
''' Engine of the MTASLTOP table.
''' </summary>
Public Class TASLTOP_BtrieveModule
    Inherits EntityModule(Of TASLTOP_EntityRecord)

    Public Sub New()
        MyBase.New("MTASLTOP", "sSLCode", "cOSBal", "cYTDSales", "cLifetimeSales")
    End Sub

    Public Sub SetKey0(ByVal ParamArray values As Object())
        SetKey(0, values)
    End Sub

    Public Sub SetKey1(ByVal ParamArray values As Object())
        SetKey(1, values)
    End Sub

    Public Sub SetKey2(ByVal ParamArray values As Object())
        SetKey(2, values)
    End Sub

    Public Sub SetKey3(ByVal ParamArray values As Object())
        SetKey(3, values)
    End Sub

End Class

''' <summary>
''' Record of the MTASLTOP table.
''' </summary>
Public Class TASLTOP_EntityRecord
    Inherits EntityRecord(Of TASLTOP_EntityRecord)

    Public Property sSLCode As String
    Public Property cOSBal As Decimal
    Public Property cYTDSales As Decimal
    Public Property cLifetimeSales As Decimal
    Public Property sUnused As String

End Class

''' <summary>
''' Engine of the MTASOBD table.
''' </summary>
Public Class TASOBD_BtrieveModule
    Inherits EntityModule(Of TASOBD_EntityRecord)

    Public Sub New()
        MyBase.New("MTASOBD", "lSONum,iLine", "sPCode", "sComplete,sPCode", "sBinNum")
    End Sub

    Public Sub SetKey0(ByVal ParamArray values As Object())
        SetKey(0, values)
    End Sub

    Public Sub SetKey1(ByVal ParamArray values As Object())
        SetKey(1, values)
    End Sub

    Public Sub SetKey2(ByVal ParamArray values As Object())
        SetKey(2, values)
    End Sub

    Public Sub SetKey3(ByVal ParamArray values As Object())
        SetKey(3, values)
    End Sub

End Class

''' <summary>
''' Record of the MTASOBD table.
''' </summary>
Public Class TASOBD_EntityRecord
    Inherits EntityRecord(Of TASOBD_EntityRecord)

    Public Property lSONum As Integer
    Public Property iLine As Short
    Public Property sPCode As String
    Public Property sComplete As String
    Public Property sInvYN As String
    Public Property sngQty As Single
    Public Property sngBOQty As Single
    Public Property sngShipQty As Single
    Public Property sngInvdQty As Single
    Public Property cUnitPrice As Decimal
    Public Property cUnitCost As Decimal
    Public Property sngDiscPer As Single
    Public Property cDiscAmt As Decimal
    Public Property iOrdVATRate As Short
    Public Property iDefVATRate As Short
    Public Property cNetAmt As Decimal
    Public Property sDesc As String
    Public Property cCostAmt As Decimal
    Public Property sngGrWeight As Single
    Public Property lIntraKey As Integer
    Public Property sISCommCode As String
    Public Property sBinNum As String
    Public Property sCommission As String
    Public Property sType As String
    Public Property sANACode As String
    Public Property sGSType As String
    Public Property sIsRetailOrder As String
    Public Property iInvVATRate As Short
    Public Property cVATAmt As Decimal
    Public Property cRetailUnitPrice As Decimal
    Public Property sIsRCSLItem As String

End Class
