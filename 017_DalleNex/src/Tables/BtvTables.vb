Option Strict Off
Option Explicit On

''' <summary>
''' Engine base of the clsXXX engines whose record is the Record property.
''' </summary>
Public MustInherit Class BtvFile(Of R As {BtrieveRecord, New})
    Inherits NumberedKeysTable(Of R)

    Protected Sub New(ByVal tableName As String, ByVal ParamArray keys As String())
        MyBase.New(tableName, keys)
    End Sub

    Public Property Record() As R
        Get
            Return Buf
        End Get
        Set(ByVal value As R)
            Buf = value
        End Set
    End Property

End Class

''' <summary>
''' Record base of the XXXData records; _DataBuffer is the record itself.
''' Clone gives the record class itself.
''' </summary>
Public MustInherit Class BtvRecord(Of T As BtrieveRecord)
    Inherits BtrieveRecord

    Public ReadOnly Property _DataBuffer() As BtrieveRecord
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property BtrLen() As Integer
        Get
            Return RecordLength
        End Get
    End Property

    Public Shadows Function Clone() As T
        Return CType(MyBase.Clone(), T)
    End Function

End Class

''' <summary>
''' Engine of the MTCVER table.
''' </summary>
Public Class clsMTCVER
    Inherits BtvFile(Of MTCVERData)

    Public Sub New()
        MyBase.New("MTCVER", "sKey")
    End Sub

End Class

''' <summary>
''' Record of the MTCVER table.
''' </summary>
Public Class MTCVERData
    Inherits BtvRecord(Of MTCVERData)

    Public Property sKey As String
    Public Property sVer As String
    Public Property iMajorVer As Short
    Public Property iMinorVer As Short
    Public Property sProd As String
    Public Property sUnused As String

End Class

''' <summary>
''' Engine of the MTDBLOG table.
''' </summary>
Public Class clsMTDBLOG
    Inherits BtvFile(Of MTDBLOGData)

    Public Sub New()
        MyBase.New("MTDBLOG", "sTableName,dtEventDateTime,sValueChangedYN", "dtEventDateTime")
    End Sub

End Class

''' <summary>
''' Record of the MTDBLOG table.
''' </summary>
Public Class MTDBLOGData
    Inherits BtvRecord(Of MTDBLOGData)

    Public Property sTableName As String
    Public Property dtEventDateTime As Double
    Public Property sFieldName As String
    Public Property sOldValue As String
    Public Property sNewValue As String
    Public Property sValueChangedYN As String
    Public Property sEventType As String

End Class

''' <summary>
''' Engine of the MTNETTST table.
''' </summary>
Public Class clsMTNETTST
    Inherits BtvFile(Of MTNETTSTData)

    Public Sub New()
        MyBase.New("MTNETTST", "lSONum")
    End Sub

End Class

''' <summary>
''' Record of the MTNETTST table.
''' </summary>
Public Class MTNETTSTData
    Inherits BtvRecord(Of MTNETTSTData)

    Public Property lSONum As Integer
    Public Property sDesc As String

End Class

''' <summary>
''' Engine of the MTW036 table.
''' </summary>
Public Class clsMTW036
    Inherits BtvFile(Of MTW036Data)

    Public Sub New()
        MyBase.New("MTW036", "sCode,sCountry,sVATNum,sIndicator", "sCountry,sVATNum")
    End Sub

End Class

''' <summary>
''' Record of the MTW036 table.
''' </summary>
Public Class MTW036Data
    Inherits BtvRecord(Of MTW036Data)

    Public Property sCountry As String
    Public Property sVATNum As String
    Public Property sIndicator As String
    Public Property cAmt As Decimal
    Public Property sCode As String
    Public Property sSource As String
    Public Property sUnused As String

End Class

''' <summary>
''' Engine of the MTW242 table.
''' </summary>
Public Class clsMTW242
    Inherits BtvFile(Of MTW242Data)

    Public Sub New()
        MyBase.New("MTW242", "sSlsp,sCustCode,dBatchDate")
    End Sub

End Class

''' <summary>
''' Record of the MTW242 table.
''' </summary>
Public Class MTW242Data
    Inherits BtvRecord(Of MTW242Data)

    Public Property lBatch As Integer
    Public Property dBatchDate As Integer
    Public Property sSlsp As String
    Public Property sCustCode As String

End Class

''' <summary>
''' Engine of the MTW441 table.
''' </summary>
Public Class clsMTW441
    Inherits BtvFile(Of MTW441Data)

    Public Sub New()
        MyBase.New("MTW441", "sBankRef")
    End Sub

End Class

''' <summary>
''' Record of the MTW441 table.
''' </summary>
Public Class MTW441Data
    Inherits BtvRecord(Of MTW441Data)

    Public Property lBatch As Integer
    Public Property dBatchDate As Integer
    Public Property sCode As String
    Public Property sSource As String
    Public Property sTrxRef As String
    Public Property sDesc As String
    Public Property cAmt As Decimal
    Public Property sBankRef As String
    Public Property sReconciled As String

End Class
