Option Strict Off
Option Explicit On

''' <summary>
''' Engine base of the CRT_BTXXX engines, whose record is the DBT from CreateDBT. Find with
''' a record only hands it over.
''' </summary>
Public MustInherit Class DBTFile(Of R As {BtrieveRecord, New})
    Inherits NumberedKeysTable(Of R)

    Protected Sub New(ByVal tableName As String, ByVal ParamArray keys As String())
        MyBase.New(tableName, keys)
    End Sub

    Public Function CreateDBT() As R
        Return Buf
    End Function

    Public Overloads Sub Find(ByVal record As R)
        ' Only hands the record over; nothing is written until Insert or Update.
        Buf = record
    End Sub

End Class

''' <summary>
''' Record base of the DBT_BTXXX records; myBuffer is the record itself.
''' </summary>
Public MustInherit Class DBTRecord
    Inherits BtrieveRecord

    Public ReadOnly Property myBuffer() As DBTRecord
        Get
            Return Me
        End Get
    End Property

    Public Sub InitArray(ByVal source As BtrieveRecord)
        CopyFrom(source)
    End Sub

    Public Function TBLLEN() As Integer
        Return RecordLength
    End Function

End Class

''' <summary>
''' Engine of the MTAPCRST table.
''' </summary>
Public Class CRT_BTCRST
    Inherits DBTFile(Of DBT_BTCRST)

    Public Sub New()
        MyBase.New("MTAPCRST", "lUniqueID")
    End Sub

End Class

''' <summary>
''' Record of the MTAPCRST table.
''' </summary>
Public Class DBT_BTCRST
    Inherits DBTRecord

    Public Property lUniqueID As Integer
    Public Property sDescription As String

End Class

''' <summary>
''' Engine of the MTAPCSTS table.
''' </summary>
Public Class CRT_BTCSTS
    Inherits DBTFile(Of DBT_BTCSTS)

    Public Sub New()
        MyBase.New("MTAPCSTS", "lUniqueID", "sCode", "sDefault")
    End Sub

End Class

''' <summary>
''' Record of the MTAPCSTS table.
''' </summary>
Public Class DBT_BTCSTS
    Inherits DBTRecord

    Public Property lUniqueID As Integer
    Public Property sCode As String
    Public Property sDescription As String
    Public Property sDefault As String
    Public Property sAllowPostings As String
    Public Property sAllowDeletion As String
    Public Property sUnused As String

End Class

''' <summary>
''' Engine of the MTAPCTRN table.
''' </summary>
Public Class CRT_BTCTRN
    Inherits DBTFile(Of DBT_BTCTRN)

    Public Sub New()
        MyBase.New("MTAPCTRN", "lUniqueID", "lProjectID,dTrxDate", "lBatchNo", "lCostCodeID,dTrxDate", "lResourceID,dTrxDate", "lRevCodeID,dTrxDate")
    End Sub

End Class

''' <summary>
''' Record of the MTAPCTRN table.
''' </summary>
Public Class DBT_BTCTRN
    Inherits DBTRecord

    Public Property lUniqueID As Integer
    Public Property lProjectID As Integer
    Public Property lCostCodeID As Integer
    Public Property lBatchNo As Integer
    Public Property dTrxDate As Integer
    Public Property sTrxSource As String
    Public Property sTrxType As String
    Public Property sTrxSubType As String
    Public Property XXXsReference As String
    Public Property sDescription As String
    Public Property lResourceID As Integer
    Public Property sngQuantity As Single
    Public Property cRate As Decimal
    Public Property cNetAmt As Decimal
    Public Property cVATAmt As Decimal
    Public Property lRevCodeID As Integer
    Public Property sTrxRef As String
    Public Property sUnused As String

End Class

''' <summary>
''' Engine of the MTAPDEL table.
''' </summary>
Public Class CRT_BTDEL
    Inherits DBTFile(Of DBT_BTDEL)

    Public Sub New()
        MyBase.New("MTAPDEL", "sType,sDCode,sSuppCode")
    End Sub

End Class

''' <summary>
''' Record of the MTAPDEL table.
''' </summary>
Public Class DBT_BTDEL
    Inherits DBTRecord

    Public Property sDCode As String
    Public Property sSuppCode As String
    Public Property sName As String
    Public Property sAddr As String() = New String(20) {}
    Public Property sPostcode As String
    Public Property sCountry As String
    Public Property sContact As String
    Public Property sEmail As String
    Public Property stel As String
    Public Property sFax As String
    Public Property sECCode As String
    Public Property dFirstUsed As Integer
    Public Property dLastUsed As Integer
    Public Property lTimesUsed As Integer
    Public Property sType As String
    Public Property sISDelTerms As String
    Public Property iISDelMode As Short
    Public Property lUniqueID As Integer

End Class

''' <summary>
''' Engine of the MTAPLTOP table.
''' </summary>
Public Class CRT_BTLTOP
    Inherits DBTFile(Of DBT_BTLTOP)

    Public Sub New()
        MyBase.New("MTAPLTOP", "sPLCode", "cOSBal", "cYTDPurch", "cLifetimePurch")
    End Sub

End Class

''' <summary>
''' Record of the MTAPLTOP table.
''' </summary>
Public Class DBT_BTLTOP
    Inherits DBTRecord

    Public Property sPLCode As String
    Public Property cOSBal As Decimal
    Public Property cYTDPurch As Decimal
    Public Property cLifetimePurch As Decimal
    Public Property sUnused As String

End Class
