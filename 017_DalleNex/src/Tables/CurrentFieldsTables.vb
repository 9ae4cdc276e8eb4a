Option Strict Off
Option Explicit On

''' <summary>
''' Engine base of the BTI_XXX_HANDLER engines, whose current record comes from GetCurrent.
''' </summary>
Public MustInherit Class CurrentFieldsFile(Of R As {BtrieveRecord, New})
    Inherits NumberedKeysTable(Of R)

    Protected Sub New(ByVal tableName As String, ByVal ParamArray keys As String())
        MyBase.New(tableName, keys)
    End Sub

    Public ReadOnly Property GetCurrent() As R
        Get
            Return Buf
        End Get
    End Property

    Public Sub SetCurrent(ByVal record As R)
        ' Only hands the record over; nothing is written until Insert or Update.
        Buf = record
    End Sub

End Class

''' <summary>
''' Record base of the IMTAXXXFields records; mvPB is the record itself.
''' </summary>
Public MustInherit Class CurrentFieldsRecord
    Inherits BtrieveRecord

    Public ReadOnly Property mvPB() As CurrentFieldsRecord
        Get
            Return Me
        End Get
    End Property

    Public Sub CloneFrom(ByVal source As BtrieveRecord)
        CopyFrom(source)
    End Sub

    Public ReadOnly Property GetFieldsLength() As Integer
        Get
            Return RecordLength
        End Get
    End Property

End Class

''' <summary>
''' Engine of the MTANCAT table.
''' </summary>
Public Class BTI_MTANCAT_HANDLER
    Inherits CurrentFieldsFile(Of IMTANCATFields)

    Public Sub New()
        MyBase.New("MTANCAT", "sCat", "sParent,sCat", "iReportOrder,sCat")
    End Sub

End Class

''' <summary>
''' Record of the MTANCAT table.
''' </summary>
Public Class IMTANCATFields
    Inherits CurrentFieldsRecord

    Public Property sParent As String
    Public Property iReportOrder As Short
    Public Property sCat As String
    Public Property sDesc As String
    Public Property cAmt As Decimal(,) = New Decimal(20, 20) {}
    Public Property lNLAccounts As Integer

End Class

''' <summary>
''' Engine of the MTANLDEP table.
''' </summary>
Public Class BTI_MTANLDEP_HANDLER
    Inherits CurrentFieldsFile(Of IMTANLDEPFields)

    Public Sub New()
        MyBase.New("MTANLDEP", "sNLDept")
    End Sub

End Class

''' <summary>
''' Record of the MTANLDEP table.
''' </summary>
Public Class IMTANLDEPFields
    Inherits CurrentFieldsRecord

    Public Property sNLDept As String
    Public Property sDescription As String

End Class

''' <summary>
''' Engine of the MTANLDS table.
''' </summary>
Public Class BTI_MTANLDS_HANDLER
    Inherits CurrentFieldsFile(Of IMTANLDSFields)

    Public Sub New()
        MyBase.New("MTANLDS", "sType,sCode")
    End Sub

End Class

''' <summary>
''' Record of the MTANLDS table.
''' </summary>
Public Class IMTANLDSFields
    Inherits CurrentFieldsRecord

    Public Property sType As String
    Public Property sCode As String
    Public Property sDesc As String
    Public Property lNLAcct As Integer() = New Integer(20) {}
    Public Property sNLDept As String() = New String(20) {}
    Public Property sUnused As String

End Class

''' <summary>
''' Engine of the MTANOTES table.
''' </summary>
Public Class BTI_MTANOTES_HANDLER
    Inherits CurrentFieldsFile(Of IMTANOTESFields)

    Public Sub New()
        MyBase.New("MTANOTES", "lNoteId", "sType,lBatch,dtDateTime", "sCode,dtDateTime")
    End Sub

End Class

''' <summary>
''' Record of the MTANOTES table.
''' </summary>
Public Class IMTANOTESFields
    Inherits CurrentFieldsRecord

    Public Property lNoteId As Integer
    Public Property sType As String
    Public Property lBatch As Integer
    Public Property dtDateTime As Double
    Public Property sCode As String
    Public Property sWho As String
    Public Property sNote As String

End Class

''' <summary>
''' Engine of the MTANOTEV table.
''' </summary>
Public Class BTI_MTANOTEV_HANDLER
    Inherits CurrentFieldsFile(Of IMTANOTEVFields)

    Public Sub New()
        MyBase.New("MTANOTEV", "lNoteId", "lNoteTypeId,lNoteId")
    End Sub

End Class

''' <summary>
''' Record of the MTANOTEV table.
''' </summary>
Public Class IMTANOTEVFields
    Inherits CurrentFieldsRecord

    Public Property lNoteId As Integer
    Public Property lNoteTypeId As Integer
    Public Property lvblength As Integer
    Public Property lvboffset As Integer
    Public Property sText As String

End Class

''' <summary>
''' Engine of the MTAODINT table.
''' </summary>
Public Class BTI_MTAODINT_HANDLER
    Inherits CurrentFieldsFile(Of IMTAODINTFields)

    Public Sub New()
        MyBase.New("MTAODINT", "dEffectiveDate")
    End Sub

End Class

''' <summary>
''' Record of the MTAODINT table.
''' </summary>
Public Class IMTAODINTFields
    Inherits CurrentFieldsRecord

    Public Property dEffectiveDate As Integer
    Public Property sngBaseRate As Single
    Public Property sngAddRate As Single
    Public Property dChgDate As Integer
    Public Property sChgWho As String

End Class

''' <summary>
''' Engine of the MTAPART table.
''' </summary>
Public Class BTI_MTAPART_HANDLER
    Inherits CurrentFieldsFile(Of IMTAPARTFields)

    Public Sub New()
        MyBase.New("MTAPART", "sCode", "sCode,iPart", "sPart")
    End Sub

End Class

''' <summary>
''' Record of the MTAPART table.
''' </summary>
Public Class IMTAPARTFields
    Inherits CurrentFieldsRecord

    Public Property sCode As String
    Public Property iPart As Short
    Public Property sPart As String
    Public Property sProdType As String
    Public Property sngQty As Single

End Class
