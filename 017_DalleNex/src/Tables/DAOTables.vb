Option Strict Off
Option Explicit On

''' <summary>
''' Engine base of the cDBMTAccountPeriodXXX engines. RetrieveDAOObject gives the record,
''' and with a record it only hands it over.
''' </summary>
Public MustInherit Class DAOFile(Of R As {BtrieveRecord, New})
    Inherits NumberedKeysTable(Of R)

    Protected Sub New(ByVal tableName As String, ByVal ParamArray keys As String())
        MyBase.New(tableName, keys)
    End Sub

    Public Function RetrieveDAOObject() As R
        Return Buf
    End Function

    Public Sub RetrieveDAOObject(ByVal record As R)
        ' Only hands the record over; nothing is written until Insert or Update.
        Buf = record
    End Sub

End Class

''' <summary>
''' Record base of the cDAOMTAccountPeriodXXX records; oOwner is the record itself.
''' </summary>
Public MustInherit Class DAORecord
    Inherits BtrieveRecord

    Public ReadOnly Property oOwner() As BtrieveRecord
        Get
            Return Me
        End Get
    End Property

    Public Function DataLength() As Integer
        Return RecordLength
    End Function

End Class

''' <summary>
''' Engine of the MTAPCAT table.
''' </summary>
Public Class cDBMTAccountPeriodCategory
    Inherits DAOFile(Of cDAOMTAccountPeriodCategory_220)

    Public Sub New()
        MyBase.New("MTAPCAT", "sCategory", "sParent,sCategory")
    End Sub

End Class

''' <summary>
''' Record of the MTAPCAT table.
''' </summary>
Public Class cDAOMTAccountPeriodCategory_220
    Inherits DAORecord

    Public Property sParent As String
    Public Property sCategory As String
    Public Property sDescription As String
    Public Property sngQtyIn As Single(,) = New Single(4, 14) {}
    Public Property sngQtyOut As Single(,) = New Single(4, 14) {}
    Public Property sngQtySold As Single(,) = New Single(4, 14) {}
    Public Property cSales As Decimal(,) = New Decimal(4, 14) {}
    Public Property cCost As Decimal(,) = New Decimal(4, 14) {}
    Public Property cPurch As Decimal(,) = New Decimal(4, 14) {}
    Public Property cValIn As Decimal(,) = New Decimal(4, 14) {}
    Public Property cValOut As Decimal(,) = New Decimal(4, 14) {}
    Public Property sngYTDQtyIn As Single
    Public Property sngYTDQtyOut As Single
    Public Property sngYTDQtySold As Single
    Public Property cYTDSales As Decimal
    Public Property cYTDCost As Decimal
    Public Property cYTDPurch As Decimal
    Public Property cYTDValIn As Decimal
    Public Property cYTDValOut As Decimal
    Public Property lProducts As Integer

End Class

''' <summary>
''' Engine of the MTAPCCCT table.
''' </summary>
Public Class cDBMTAccountPeriodCostCenterCategory
    Inherits DAOFile(Of cDAOMTAccountPeriodCostCenterCategory_222)

    Public Sub New()
        MyBase.New("MTAPCCCT", "lUniqueID")
    End Sub

End Class

''' <summary>
''' Record of the MTAPCCCT table.
''' </summary>
Public Class cDAOMTAccountPeriodCostCenterCategory_222
    Inherits DAORecord

    Public Property lUniqueID As Integer
    Public Property sDescription As String

End Class

''' <summary>
''' Engine of the MTAPCCST table.
''' </summary>
Public Class cDBMTAccountPeriodCostCenterSubTotal
    Inherits DAOFile(Of cDAOMTAccountPeriodCostCenterSubTotal_224)

    Public Sub New()
        MyBase.New("MTAPCCST", "lUniqueID", "sCode", "lCostTypeID,sCode")
    End Sub

End Class

''' <summary>
''' Record of the MTAPCCST table.
''' </summary>
Public Class cDAOMTAccountPeriodCostCenterSubTotal_224
    Inherits DAORecord

    Public Property lUniqueID As Integer
    Public Property sCode As String
    Public Property sDescription As String
    Public Property lCostTypeID As Integer
    Public Property cAmt As Decimal(,) = New Decimal(4, 14) {}
    Public Property sUnused As String

End Class

''' <summary>
''' Engine of the MTAPCRES table.
''' </summary>
Public Class cDBMTAccountPeriodCostCenterResource
    Inherits DAOFile(Of cDAOMTAccountPeriodCostCenterResource_226)

    Public Sub New()
        MyBase.New("MTAPCRES", "lUniqueID", "sCode", "lResourceTypeID,sCode", "lCostCodeID")
    End Sub

End Class

''' <summary>
''' Record of the MTAPCRES table.
''' </summary>
Public Class cDAOMTAccountPeriodCostCenterResource_226
    Inherits DAORecord

    Public Property lUniqueID As Integer
    Public Property sCode As String
    Public Property sName As String
    Public Property sUnitOfMeasure As String
    Public Property cRate As Decimal
    Public Property lResourceTypeID As Integer
    Public Property lCostCodeID As Integer
    Public Property sNotes As String
    Public Property cAmt As Decimal(,) = New Decimal(4, 14) {}
    Public Property sngQty As Single(,) = New Single(4, 14) {}
    Public Property sUnused As String

End Class

''' <summary>
''' Engine of the MTAPCREV table.
''' </summary>
Public Class cDBMTAccountPeriodCostCenterRevenue
    Inherits DAOFile(Of cDAOMTAccountPeriodCostCenterRevenue_228)

    Public Sub New()
        MyBase.New("MTAPCREV", "lUniqueID", "sCode")
    End Sub

End Class

''' <summary>
''' Record of the MTAPCREV table.
''' </summary>
Public Class cDAOMTAccountPeriodCostCenterRevenue_228
    Inherits DAORecord

    Public Property lUniqueID As Integer
    Public Property sCode As String
    Public Property sDescription As String
    Public Property cAmt As Decimal(,) = New Decimal(4, 14) {}

End Class
