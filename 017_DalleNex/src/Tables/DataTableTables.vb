Option Strict Off
Option Explicit On

''' <summary>
''' Engine base of the XXXTable engines, whose record is Data.
''' </summary>
Public MustInherit Class DataTableFile(Of R As {BtrieveRecord, New})
    Inherits BtrieveTable(Of R)

    ''' <summary>
    ''' Forwards to BtrieveTable. The position of each string in keys is the number the Search
    ''' methods below pass to SetKey and PopulateKey.
    ''' </summary>
    Protected Sub New(ByVal tableName As String, ByVal ParamArray keys As String())
        MyBase.New(tableName, keys)
    End Sub

    ''' <summary>
    ''' A read-only view of Buf. The property has no setter, so the record is replaced through
    ''' SetData.
    ''' </summary>
    Public ReadOnly Property Data() As R
        Get
            Return Buf
        End Get
    End Property

    ''' <summary>
    ''' Stands in for the missing setter on Data. A Nothing record reaches Buf unchecked.
    ''' </summary>
    Public Sub SetData(ByVal record As R)
        ' Only hands the record over; nothing is written until Insert or Update.
        Buf = record
    End Sub

End Class

''' <summary>
''' Record base of the XXXRecord records; Buffer is the record itself.
''' </summary>
Public MustInherit Class DataTableRecord
    Inherits BtrieveRecord

    ''' <summary>
    ''' Returns Me typed as BtrieveRecord. Callers get the same object but need a cast to reach the
    ''' subclass's fields.
    ''' </summary>
    Public ReadOnly Property Buffer() As BtrieveRecord
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Read from RecordLength at each access, never cached.
    ''' </summary>
    Public ReadOnly Property RecordLen() As Integer
        Get
            Return RecordLength
        End Get
    End Property

End Class

''' <summary>
''' Engine of the MTAPMT table.
''' </summary>
Public Class MTAPMTTable
    Inherits DataTableFile(Of MTAPMTRecord)

    Public Sub New()
        ' Key 0 is lNLAcct, lBatch, iLine in that order; key 1 is lBatch; key 2 is lAllocto.
        MyBase.New("MTAPMT", "lNLAcct,lBatch,iLine", "lBatch", "lAllocto")
    End Sub

    ''' <summary>
    ''' Arguments follow key 0's segment order. Because iLine is Short and Option Strict is Off, an
    ''' Integer line number such as 40000 fails conversion with an OverflowException.
    ''' </summary>
    Public Sub Search(ByVal lNLAcct As Integer, ByVal lBatch As Integer, ByVal iLine As Short)
        SetKey(0, lNLAcct, lBatch, iLine)
    End Sub

    Public Sub Search()
        PopulateKey(0)
    End Sub

    ''' <summary>
    ''' Search(Integer) means key 1 here, since key 0 takes three values. Search3(Integer) covers
    ''' key 2 under another name to avoid a signature clash.
    ''' </summary>
    Public Sub Search(ByVal lBatch As Integer)
        SetKey(1, lBatch)
    End Sub

    ''' <summary>
    ''' Suffixes count from one in this class: Search2 fills key 1 and Search3 fills key 2.
    ''' </summary>
    Public Sub Search2()
        PopulateKey(1)
    End Sub

    Public Sub Search3(ByVal lAllocto As Integer)
        SetKey(2, lAllocto)
    End Sub

    Public Sub Search3()
        PopulateKey(2)
    End Sub

End Class

''' <summary>
''' Record of the MTAPMT table.
''' </summary>
Public Class MTAPMTRecord
    Inherits DataTableRecord

    Public Property sCode As String
    Public Property sNLDept As String
    Public Property dDate As Integer
    Public Property lNLAcct As Integer
    Public Property lBatch As Integer
    Public Property iLine As Short
    Public Property sType As String
    Public Property cPRBal As Decimal
    Public Property lAllocto As Integer
    Public Property sTrxRef As String
    Public Property cAllocAmt As Decimal
    Public Property cDiscAmt As Decimal
    Public Property cVATContent As Decimal
    Public Property sngVATAppPerc As Single
    Public Property cIRBal As Decimal
    Public Property lDaysToPay As Integer
    Public Property dInvDate As Integer
    Public Property cCISDeduction As Decimal
    Public Property cCISOtherTaxable As Decimal
    Public Property cCISOtherNonTaxable As Decimal
    Public Property cCISLabour As Decimal
    Public Property cCISMaterials As Decimal
    Public Property cFCPmtRBal As Decimal
    Public Property cFCAllocDiscAmt As Decimal
    Public Property cFCDiscAmt As Decimal
    Public Property cFCInvRBal As Decimal

End Class

''' <summary>
''' Engine of the MTAPOBD table.
''' </summary>
Public Class MTAPOBDTable
    Inherits DataTableFile(Of MTAPOBDRecord)

    Public Sub New()
        ' Keys are 0 lPONum, 1 lPONum with iLine, 2 sComplete with sPCode, 3 sPCode with dPODate,
        ' and 4 sPCode.
        MyBase.New("MTAPOBD", "lPONum", "lPONum,iLine", "sComplete,sPCode", "sPCode,dPODate", "sPCode")
    End Sub

    Public Sub Search(ByVal lPONum As Integer)
        SetKey(0, lPONum)
    End Sub

    Public Sub Search()
        PopulateKey(0)
    End Sub

    Public Sub Search(ByVal lPONum As Integer, ByVal iLine As Short)
        SetKey(1, lPONum, iLine)
    End Sub

    Public Sub Search2()
        PopulateKey(1)
    End Sub

    ''' <summary>
    ''' Differs from Search(String, Integer) only in the second parameter's type: Search("Y", "P1")
    ''' sets key 2, while Search("P1", 20) sets key 3.
    ''' </summary>
    Public Sub Search(ByVal sComplete As String, ByVal sPCode As String)
        SetKey(2, sComplete, sPCode)
    End Sub

    Public Sub Search3()
        PopulateKey(2)
    End Sub

    Public Sub Search(ByVal sPCode As String, ByVal dPODate As Integer)
        SetKey(3, sPCode, dPODate)
    End Sub

    Public Sub Search4()
        PopulateKey(3)
    End Sub

    ''' <summary>
    ''' Search(String) sets key 4 and Search(Integer) sets key 0. A code passed as a number
    ''' therefore reaches lPONum, not sPCode.
    ''' </summary>
    Public Sub Search(ByVal sPCode As String)
        SetKey(4, sPCode)
    End Sub

    Public Sub Search5()
        PopulateKey(4)
    End Sub

End Class

''' <summary>
''' Record of the MTAPOBD table.
''' </summary>
Public Class MTAPOBDRecord
    Inherits DataTableRecord

    Public Property lPONum As Integer
    Public Property iLine As Short
    Public Property sPCode As String
    Public Property sANACode As String
    Public Property sSuppPCode As String
    Public Property dPODate As Integer
    Public Property sngOrdQty As Single
    Public Property cUnitPrice As Decimal
    Public Property sngGrWeight As Single
    Public Property sngDiscPerc As Single
    Public Property cDiscAmt As Decimal
    Public Property iDefVATRate As Short
    Public Property iVATRate As Short
    Public Property cNetAmt As Decimal
    Public Property cVATAmt As Decimal
    Public Property sDesc As String
    Public Property sngBOQty As Single
    Public Property sngRecQty As Single
    Public Property sngInvQty As Single
    Public Property sngRecdTDQty As Single
    Public Property sngInvdTDQty As Single
    Public Property cInvPPU As Decimal
    Public Property sStatus As String
    Public Property sComplete As String
    Public Property sCostCentre As String
    Public Property sISCommCode As String
    Public Property sOrigin As String
    Public Property sGMV As String
    Public Property lIntraKey As Integer
    Public Property dExpRecDate As Integer
    Public Property dRevRecDate As Integer
    Public Property cInvNet As Decimal
    Public Property sngUnitsClear As Single
    Public Property sUnused As String

End Class
