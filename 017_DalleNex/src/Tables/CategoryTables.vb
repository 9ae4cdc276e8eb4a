Option Strict Off
Option Explicit On

''' <summary>
''' Engine of the MTACCAT table. Populate with values sets key 0 (sCat) or key 1 (sParent, sCat),
''' with no values it takes key 0 from the current record, and with a record it only hands it over.
''' </summary>
Public Class ci
    Inherits BtrieveTable(Of ce)

    Public Sub New()
        MyBase.New("MTACCAT", "sCat", "sParent,sCat")
    End Sub

    Public ReadOnly Property su() As ce
        Get
            Return Buf
        End Get
    End Property

    Public Sub Populate(ByVal sCat As String)
        SetKey(0, sCat)
    End Sub

    Public Sub Populate()
        PopulateKey(0)
    End Sub

    Public Sub Populate(ByVal sParent As String, ByVal sCat As String)
        SetKey(1, sParent, sCat)
    End Sub

    Public Sub PopulateKey1()
        PopulateKey(1)
    End Sub

    Public Sub Populate(ByVal record As ce)
        ' Only hands the record over; nothing is written until Insert or Update.
        Buf = record
    End Sub

End Class

''' <summary>
''' Record of the MTACCAT table; BTI is the record itself.
''' </summary>
Public Class ce
    Inherits BtrieveRecord

    Public Property sParent As String
    Public Property sCat As String
    Public Property sDesc As String
    Public Property cSales As Decimal(,) = New Decimal(4, 14) {}
    Public Property cCost As Decimal(,) = New Decimal(4, 14) {}
    Public Property cYTDSales As Decimal
    Public Property cYTDCost As Decimal
    Public Property lCustomers As Integer

    Public ReadOnly Property BTI() As BtrieveRecord
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property rSize() As Integer
        Get
            Return RecordLength
        End Get
    End Property

    Public Function fCRC() As Integer
        Return CRC()
    End Function

End Class
