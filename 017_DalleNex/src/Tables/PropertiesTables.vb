Option Strict Off
Option Explicit On

''' <summary>
''' Engine base of the CMTARXXX_DAO engines, whose record comes from GetRecord.
''' </summary>
Public MustInherit Class PropertiesDAO(Of R As {BtrieveRecord, New})
    Inherits NumberedKeysTable(Of R)

    Protected Sub New(ByVal tableName As String, ByVal ParamArray keys As String())
        MyBase.New(tableName, keys)
    End Sub

    Public Function GetRecord() As R
        Return Buf
    End Function

    Public Sub SetRecord(ByVal record As R)
        ' Only hands the record over; nothing is written until Insert or Update.
        Buf = record
    End Sub

End Class

''' <summary>
''' Record base of the CMTARXXX_PROPERTIES records; oData is the record itself.
''' </summary>
Public MustInherit Class PropertiesRecord
    Inherits BtrieveRecord

    Public ReadOnly Property oData() As PropertiesRecord
        Get
            Return Me
        End Get
    End Property

    Public Sub SetBytes(ByVal source As BtrieveRecord)
        CopyFrom(source)
    End Sub

    Public Function CalculateCRC() As Integer
        Return CRC()
    End Function

End Class

''' <summary>
''' Engine of the MTARADV table.
''' </summary>
Public Class CMTARADV_DAO
    Inherits PropertiesDAO(Of CMTARADV_PROPERTIES)

    Public Sub New()
        MyBase.New("MTARADV", "sCode,iLine", "lBatch")
    End Sub

End Class

''' <summary>
''' Record of the MTARADV table.
''' </summary>
Public Class CMTARADV_PROPERTIES
    Inherits PropertiesRecord

    Public Property sCode As String
    Public Property sType As String
    Public Property iLine As Short
    Public Property dRemDate As Integer
    Public Property lBatch As Integer
    Public Property dInvDate As Integer
    Public Property dDiscDueDate As Integer
    Public Property cDiscAmt As Decimal
    Public Property cAllocDiscAmt As Decimal
    Public Property cAllocCashAmt As Decimal
    Public Property cRemBal As Decimal
    Public Property cInvAmt As Decimal
    Public Property cVATContent As Decimal
    Public Property sngVATAppPerc As Single
    Public Property sDesc As String
    Public Property sChgWho As String
    Public Property dChgDate As Integer
    Public Property cChqAmt As Decimal
    Public Property sPrinted As String
    Public Property sBACS As String
    Public Property sDiscType As String
    Public Property sTrxRef As String

End Class

''' <summary>
''' Engine of the MTARBL table.
''' </summary>
Public Class CMTARBL_DAO
    Inherits PropertiesDAO(Of CMTARBL_PROPERTIES)

    Public Sub New()
        MyBase.New("MTARBL", "lId,lLine")
    End Sub

End Class

''' <summary>
''' Record of the MTARBL table.
''' </summary>
Public Class CMTARBL_PROPERTIES
    Inherits PropertiesRecord

    Public Property lId As Integer
    Public Property lLine As Integer
    Public Property lNLAcct As Integer
    Public Property sNLDept As String
    Public Property sType As String
    Public Property XXXsDesc As String
    Public Property cAmt As Decimal
    Public Property cRBal As Decimal
    Public Property sDesc As String
    Public Property sUnused As String

End Class

''' <summary>
''' Engine of the MTARBN table.
''' </summary>
Public Class CMTARBN_DAO
    Inherits PropertiesDAO(Of CMTARBN_PROPERTIES)

    Public Sub New()
        MyBase.New("MTARBN", "lId")
    End Sub

End Class

''' <summary>
''' Record of the MTARBN table.
''' </summary>
Public Class CMTARBN_PROPERTIES
    Inherits PropertiesRecord

    Public Property lId As Integer
    Public Property sNotes As String

End Class

''' <summary>
''' Engine of the MTARBT table.
''' </summary>
Public Class CMTARBT_DAO
    Inherits PropertiesDAO(Of CMTARBT_PROPERTIES)

    Public Sub New()
        MyBase.New("MTARBT", "lId", "lBatch,lInstanceID", "dtEvent", "sWho,dtEvent")
    End Sub

End Class

''' <summary>
''' Record of the MTARBT table.
''' </summary>
Public Class CMTARBT_PROPERTIES
    Inherits PropertiesRecord

    Public Property lId As Integer
    Public Property lBatch As Integer
    Public Property lInstanceID As Integer
    Public Property dBatchDate As Integer
    Public Property dInvDate As Integer
    Public Property sCode As String
    Public Property sSource As String
    Public Property sType As String
    Public Property sSubType As String
    Public Property XXXsInvNum As String
    Public Property lOrdNo As Integer
    Public Property lInvNo As Integer
    Public Property sGMV As String
    Public Property sWho As String
    Public Property sEvent As String
    Public Property dtEvent As Double
    Public Property iMajVer As Short
    Public Property iMinVer As Short
    Public Property sProdVer As String
    Public Property sTrxRef As String
    Public Property sUnused As String

End Class

''' <summary>
''' Engine of the MTARCAL table.
''' </summary>
Public Class CMTARCAL_DAO
    Inherits PropertiesDAO(Of CMTARCAL_PROPERTIES)

    Public Sub New()
        MyBase.New("MTARCAL", "lUniqueID,dPostDate")
    End Sub

End Class

''' <summary>
''' Record of the MTARCAL table.
''' </summary>
Public Class CMTARCAL_PROPERTIES
    Inherits PropertiesRecord

    Public Property lUniqueID As Integer
    Public Property dPostDate As Integer

End Class
