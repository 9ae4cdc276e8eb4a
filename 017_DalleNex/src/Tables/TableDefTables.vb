Option Strict Off
Option Explicit On

''' <summary>
''' Engine base of the baseXXX engines, whose record is _tableDef. SearchByKeyN with no
''' values takes the key from the current record.
''' </summary>
Public MustInherit Class TableDefFile(Of R As {BtrieveRecord, New})
    Inherits NumberedKeysTable(Of R)

    Protected Sub New(ByVal tableName As String, ByVal ParamArray keys As String())
        MyBase.New(tableName, keys)
    End Sub

    Public ReadOnly Property _tableDef() As R
        Get
            Return Buf
        End Get
    End Property

    Public Sub InsertFromSimilarTable(ByVal record As R)
        ' Only hands the record over; nothing is written until Insert or Update.
        Buf = record
    End Sub

End Class

''' <summary>
''' Record base of the cTAXXX records; _buffer is the record itself.
''' </summary>
Public MustInherit Class TableDefRecord
    Inherits BtrieveRecord

    Public ReadOnly Property _buffer() As BtrieveRecord
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property RecLen() As Integer
        Get
            Return RecordLength
        End Get
    End Property

    Public Function GetCRC() As Integer
        Return CRC()
    End Function

End Class

''' <summary>
''' Engine of the MTABANK table.
''' </summary>
Public Class baseMTABANK
    Inherits TableDefFile(Of cTABANK)

    Public Sub New()
        MyBase.New("MTABANK", "iNum", "lNLAcct,sNLDept")
    End Sub

End Class

''' <summary>
''' Record of the MTABANK table.
''' </summary>
Public Class cTABANK
    Inherits TableDefRecord

    Public Property iNum As Short
    Public Property sIsActive As String
    Public Property sEBanking As String
    Public Property lNLAcct As Integer
    Public Property sNLDept As String
    Public Property sDesc As String
    Public Property sReconciled As String
    Public Property dLastRecon As Integer
    Public Property iBankAcctType As Short
    Public Property sSortCode As String
    Public Property sAcctNumber As String
    Public Property lLastChq As Integer
    Public Property sBACSNum As String
    Public Property sAccountName As String
    Public Property sBankName As String
    Public Property sAddress As String() = New String(20) {}
    Public Property sPostcode As String
    Public Property sContact As String
    Public Property sTelNo As String
    Public Property sEBankingModule As String
    Public Property sNotes As String
    Public Property cStmtBalance As Decimal
    Public Property sIBAN As String
    Public Property sBIC As String
    Public Property sSepaIbanGenerated As String

End Class

''' <summary>
''' Engine of the MTABAUD table.
''' </summary>
Public Class baseMTABAUD
    Inherits TableDefFile(Of cTABAUD)

    Public Sub New()
        MyBase.New("MTABAUD", "lBatchNo", "lNLAcct,sNLDept,dLastStmtDate,dBatchDate")
    End Sub

End Class

''' <summary>
''' Record of the MTABAUD table.
''' </summary>
Public Class cTABAUD
    Inherits TableDefRecord

    Public Property dLastStmtDate As Integer
    Public Property lBatchNo As Integer
    Public Property dBatchDate As Integer
    Public Property sLedger As String
    Public Property sType As String
    Public Property sSubType As String
    Public Property sCode As String
    Public Property sTrxRef As String
    Public Property sBankRef As String
    Public Property sDesc As String
    Public Property cAmt As Decimal
    Public Property dStmtDate As Integer
    Public Property lNLAcct As Integer
    Public Property sNLDept As String
    Public Property sWho As String
    Public Property sDeleted As String
    Public Property dUnRecDate As Integer
    Public Property sUnReconciled As String
    Public Property sUnused As String

End Class

''' <summary>
''' Engine of the MTABTRN table.
''' </summary>
Public Class baseMTABTRN
    Inherits TableDefFile(Of cTABTRN)

    Public Sub New()
        MyBase.New("MTABTRN", "iBankAcctNo,dStmtDate,iSequence", "iBankAcctNo,lBankID", "lBatch")
    End Sub

End Class

''' <summary>
''' Record of the MTABTRN table.
''' </summary>
Public Class cTABTRN
    Inherits TableDefRecord

    Public Property iBankAcctNo As Short
    Public Property iBatchLine As Short
    Public Property lBatch As Integer
    Public Property dStmtDate As Integer
    Public Property lBankID As Integer
    Public Property iSequence As Short
    Public Property sUnused As String

End Class

''' <summary>
''' Engine of the MTABUD table.
''' </summary>
Public Class baseMTABUD
    Inherits TableDefFile(Of cTABUD)

    Public Sub New()
        MyBase.New("MTABUD", "sType,sCode", "sType,sProdCode", "lNLAcct,sNLDept")
    End Sub

End Class

''' <summary>
''' Record of the MTABUD table.
''' </summary>
Public Class cTABUD
    Inherits TableDefRecord

    Public Property sType As String
    Public Property sCode As String
    Public Property sProdCode As String
    Public Property lNLAcct As Integer
    Public Property sNLDept As String
    Public Property cAmt As Decimal(,) = New Decimal(20, 20) {}

End Class

''' <summary>
''' Engine of the MTACALL table.
''' </summary>
Public Class baseMTACALL
    Inherits TableDefFile(Of cTACALL)

    Public Sub New()
        MyBase.New("MTACALL", "lCallId", "sCallType,sCode,dDate,tTime", "lBatch,dDate,tTime")
    End Sub

End Class

''' <summary>
''' Record of the MTACALL table.
''' </summary>
Public Class cTACALL
    Inherits TableDefRecord

    Public Property lCallId As Integer
    Public Property dDate As Integer
    Public Property tTime As Integer
    Public Property lBatch As Integer
    Public Property sCallType As String
    Public Property sCode As String
    Public Property sMethodType As String
    Public Property sWho As String
    Public Property sSpokeTo As String
    Public Property sNotes As String
    Public Property sSubType As String
    Public Property sProgram As String
    Public Property lVarNoteId As Integer
    Public Property sUnused As String

End Class
