Option Strict Off
Option Explicit On

''' <summary>
''' Record base of the report work table records (aq, au, co, ct, cx); vj is the record itself.
''' </summary>
Public MustInherit Class WorkRecord
    Inherits BtrieveRecord

    ''' <summary>
    ''' Returns this same instance typed as WorkRecord, so writes through vj change this record.
    ''' </summary>
    Public ReadOnly Property vj() As WorkRecord
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Fills this record from source through CopyFrom. The parameter accepts any BtrieveRecord, not
    ''' only the same work record type.
    ''' </summary>
    Public Sub qk(ByVal source As BtrieveRecord)
        CopyFrom(source)
    End Sub

    ''' <summary>
    ''' Gives the base RecordLength as an Integer.
    ''' </summary>
    Public Function vk() As Integer
        Return RecordLength
    End Function

End Class

''' <summary>
''' Engine of the MTW541 table.
''' </summary>
Public Class ak
    Inherits BtrieveTable(Of aq)

    Public Sub New()
        ' Four keys, numbered 0 to 3: sCCode,lSONum; sPCode,lSONum; lSONum; and dSODate,lSONum.
        ' The ro overloads below choose a key by their argument types alone.
        MyBase.New("MTW541", "sCCode,lSONum", "sPCode,lSONum", "lSONum", "dSODate,lSONum")
    End Sub

    ''' <summary>
    ''' Returns the engine buffer typed as aq.
    ''' </summary>
    Public Function bdv() As aq
        Return Buf
    End Function

    ''' <summary>
    ''' A String and an Integer select this overload, so ro("C1", 7) sets key 0.
    ''' </summary>
    Public Sub ro(ByVal sCCode As String, ByVal lSONum As Integer)
        SetKey(0, sCCode, lSONum)
    End Sub

    ''' <summary>
    ''' With no arguments, ro fills key 0 from the buffer record.
    ''' </summary>
    Public Sub ro()
        PopulateKey(0)
    End Sub

    ''' <summary>
    ''' Another ro taking String, Integer would have the same signature as key 0's overload, so key
    ''' 1 is reached through rq. For example, rq("P1", 7) sets sPCode then lSONum.
    ''' </summary>
    Public Sub rq(ByVal sPCode As String, ByVal lSONum As Integer)
        SetKey(1, sPCode, lSONum)
    End Sub

    ''' <summary>
    ''' rp fills key 1 from the buffer record.
    ''' </summary>
    Public Sub rp()
        PopulateKey(1)
    End Sub

    ''' <summary>
    ''' One Integer selects key 2, so ro(7) sets lSONum alone. Two Integers instead reach key 3.
    ''' </summary>
    Public Sub ro(ByVal lSONum As Integer)
        SetKey(2, lSONum)
    End Sub

    ''' <summary>
    ''' With no arguments, rq fills key 2. With two arguments, rq sets key 1.
    ''' </summary>
    Public Sub rq()
        PopulateKey(2)
    End Sub

    ''' <summary>
    ''' Two Integers select key 3; ro(20240101, 7) sets dSODate then lSONum.
    ''' </summary>
    Public Sub ro(ByVal dSODate As Integer, ByVal lSONum As Integer)
        SetKey(3, dSODate, lSONum)
    End Sub

    ''' <summary>
    ''' rr fills key 3 from the buffer record.
    ''' </summary>
    Public Sub rr()
        PopulateKey(3)
    End Sub

    Public Sub ro(ByVal record As aq)
        ' Only hands the record over; nothing is written until Insert or Update.
        Buf = record
    End Sub

    ''' <summary>
    ''' All four arguments are required here. The overload wraps Open and returns its Boolean
    ''' result.
    ''' </summary>
    Public Function ro(ByVal DataPath As String, ByVal FileName As String, ByVal OpenMode As btrOpen, ByVal TrxID As eTrxIDs) As Boolean
        Return Open(DataPath, FileName, OpenMode, TrxID)
    End Function

End Class

''' <summary>
''' Record of the MTW541 table.
''' </summary>
Public Class aq
    Inherits WorkRecord

    Public Property lSONum As Integer
    Public Property sCCode As String
    Public Property sName As String
    Public Property sPCode As String
    Public Property dSODate As Integer
    Public Property sSODesc As String
    Public Property sngQty As Single
    Public Property sCustOrd As String
    Public Property sngBOQty As Single
    Public Property sngShipQty As Single
    Public Property sngInvdQty As Single
    Public Property sDesc As String
    Public Property dDateSent As Integer
    Public Property lBatch As Integer

    ''' <summary>
    ''' Returns the base CRC result for this record as an Integer.
    ''' </summary>
    Public Function sd() As Integer
        Return CRC()
    End Function

End Class

''' <summary>
''' Engine of the MTW631 table.
''' </summary>
Public Class aw
    Inherits BtrieveTable(Of au)

    Public Sub New()
        ' A single composite key 0, sSlsp then lSONum.
        MyBase.New("MTW631", "sSlsp,lSONum")
    End Sub

    Public Function bdz() As au
        Return Buf
    End Function

    ''' <summary>
    ''' sl("S1", 7) sets key 0 with sSlsp then lSONum.
    ''' </summary>
    Public Sub sl(ByVal sSlsp As String, ByVal lSONum As Integer)
        SetKey(0, sSlsp, lSONum)
    End Sub

    ''' <summary>
    ''' With no arguments, sl fills key 0 from the buffer record.
    ''' </summary>
    Public Sub sl()
        PopulateKey(0)
    End Sub

    Public Sub sl(ByVal record As au)
        ' Only hands the record over; nothing is written until Insert or Update.
        Buf = record
    End Sub

    ''' <summary>
    ''' Wraps Open with all four arguments and returns its Boolean result.
    ''' </summary>
    Public Function sl(ByVal DataPath As String, ByVal FileName As String, ByVal OpenMode As btrOpen, ByVal TrxID As eTrxIDs) As Boolean
        Return Open(DataPath, FileName, OpenMode, TrxID)
    End Function

End Class

''' <summary>
''' Record of the MTW631 table.
''' </summary>
Public Class au
    Inherits WorkRecord

    Public Property sSlsp As String
    Public Property lSONum As Integer

    ''' <summary>
    ''' Returns the base CRC result for this record as an Integer.
    ''' </summary>
    Public Function sg() As Integer
        Return CRC()
    End Function

End Class

''' <summary>
''' Engine of the MTWAGED table.
''' </summary>
Public Class cs
    Inherits BtrieveTable(Of co)

    Public Sub New()
        ' Key 0 is lBatch alone, and key 1 is sUserCode then lBatch.
        MyBase.New("MTWAGED", "lBatch", "sUserCode,lBatch")
    End Sub

    Public Function bfd() As co
        Return Buf
    End Function

    ''' <summary>
    ''' wy(12) sets key 0. wy("U1", 12) takes the String, Integer overload and sets key 1.
    ''' </summary>
    Public Sub wy(ByVal lBatch As Integer)
        SetKey(0, lBatch)
    End Sub

    ''' <summary>
    ''' With no arguments, wy fills key 0 from the buffer record.
    ''' </summary>
    Public Sub wy()
        PopulateKey(0)
    End Sub

    Public Sub wy(ByVal sUserCode As String, ByVal lBatch As Integer)
        SetKey(1, sUserCode, lBatch)
    End Sub

    ''' <summary>
    ''' wz fills key 1 from the buffer record.
    ''' </summary>
    Public Sub wz()
        PopulateKey(1)
    End Sub

    Public Sub wy(ByVal record As co)
        ' Only hands the record over; nothing is written until Insert or Update.
        Buf = record
    End Sub

    ''' <summary>
    ''' Wraps Open with all four arguments and returns its Boolean result.
    ''' </summary>
    Public Function wy(ByVal DataPath As String, ByVal FileName As String, ByVal OpenMode As btrOpen, ByVal TrxID As eTrxIDs) As Boolean
        Return Open(DataPath, FileName, OpenMode, TrxID)
    End Function

End Class

''' <summary>
''' Record of the MTWAGED table.
''' </summary>
Public Class co
    Inherits WorkRecord

    Public Property sUserCode As String
    Public Property lBatch As Integer
    Public Property cRemBal As Decimal

    ''' <summary>
    ''' Returns the base CRC result for this record as an Integer.
    ''' </summary>
    Public Function wn() As Integer
        Return CRC()
    End Function

End Class

''' <summary>
''' Engine of the MTWFLOW table.
''' </summary>
Public Class cz
    Inherits BtrieveTable(Of ct)

    Public Sub New()
        ' Three composite keys, numbered 0 to 2: lNLAcct,sNLDept,dBatchDate; sIO,lNLAcct,sNLDept;
        ' and sIO,sSource.
        MyBase.New("MTWFLOW", "lNLAcct,sNLDept,dBatchDate", "sIO,lNLAcct,sNLDept", "sIO,sSource")
    End Sub

    Public Function bfe() As ct
        Return Buf
    End Function

    ''' <summary>
    ''' The argument types differ for each key: Integer, String, Integer here; String, Integer,
    ''' String for key 1; String, String for key 2. That lets the one name xh serve all three keys.
    ''' </summary>
    Public Sub xh(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer)
        SetKey(0, lNLAcct, sNLDept, dBatchDate)
    End Sub

    ''' <summary>
    ''' With no arguments, xh fills key 0 from the buffer record.
    ''' </summary>
    Public Sub xh()
        PopulateKey(0)
    End Sub

    ''' <summary>
    ''' xh("I", 4000, "D1") sets key 1 with sIO, lNLAcct and sNLDept in that order.
    ''' </summary>
    Public Sub xh(ByVal sIO As String, ByVal lNLAcct As Integer, ByVal sNLDept As String)
        SetKey(1, sIO, lNLAcct, sNLDept)
    End Sub

    ''' <summary>
    ''' xi fills key 1 from the buffer record.
    ''' </summary>
    Public Sub xi()
        PopulateKey(1)
    End Sub

    ''' <summary>
    ''' Two Strings select key 2, sIO then sSource.
    ''' </summary>
    Public Sub xh(ByVal sIO As String, ByVal sSource As String)
        SetKey(2, sIO, sSource)
    End Sub

    ''' <summary>
    ''' xj fills key 2 from the buffer record.
    ''' </summary>
    Public Sub xj()
        PopulateKey(2)
    End Sub

    Public Sub xh(ByVal record As ct)
        ' Only hands the record over; nothing is written until Insert or Update.
        Buf = record
    End Sub

    ''' <summary>
    ''' Wraps Open with all four arguments and returns its Boolean result.
    ''' </summary>
    Public Function xh(ByVal DataPath As String, ByVal FileName As String, ByVal OpenMode As btrOpen, ByVal TrxID As eTrxIDs) As Boolean
        Return Open(DataPath, FileName, OpenMode, TrxID)
    End Function

End Class

''' <summary>
''' Record of the MTWFLOW table.
''' </summary>
Public Class ct
    Inherits WorkRecord

    Public Property lNLAcct As Integer
    Public Property sNLDept As String
    Public Property dBatchDate As Integer
    Public Property lBatch As Integer
    Public Property sIO As String
    Public Property sSource As String
    Public Property sCode As String
    Public Property cAmt As Decimal
    Public Property sDesc As String
    Public Property sWho As String

    ''' <summary>
    ''' Returns the base CRC result for this record as an Integer.
    ''' </summary>
    Public Function xa() As Integer
        Return CRC()
    End Function

End Class

''' <summary>
''' Engine of the MTWSLIN table.
''' </summary>
Public Class dc
    Inherits BtrieveTable(Of cx)

    Public Sub New()
        ' Five composite keys, numbered 0 to 4. Key 2 starts with the Decimal cNetAmt, and key 4
        ' spans four fields.
        MyBase.New("MTWSLIN", "sPCat,sPCode", "sCode,sPCat,sPCode", "cNetAmt,sCode,sPMS", "sCode,sPMS", "sMarketCode,sCode,dBatchDate,lInvNum")
    End Sub

    Public Function bfh() As cx
        Return Buf
    End Function

    ''' <summary>
    ''' Two Strings select key 0; ya("CAT", "P1") sets sPCat then sPCode.
    ''' </summary>
    Public Sub ya(ByVal sPCat As String, ByVal sPCode As String)
        SetKey(0, sPCat, sPCode)
    End Sub

    ''' <summary>
    ''' With no arguments, ya fills key 0 from the buffer record.
    ''' </summary>
    Public Sub ya()
        PopulateKey(0)
    End Sub

    ''' <summary>
    ''' Three Strings select key 1: sCode, sPCat, then sPCode.
    ''' </summary>
    Public Sub ya(ByVal sCode As String, ByVal sPCat As String, ByVal sPCode As String)
        SetKey(1, sCode, sPCat, sPCode)
    End Sub

    ''' <summary>
    ''' yb fills key 1 from the buffer record.
    ''' </summary>
    Public Sub yb()
        PopulateKey(1)
    End Sub

    ''' <summary>
    ''' A Decimal first argument selects key 2, so ya(12.5D, "C1", "M") sets cNetAmt, sCode and
    ''' sPMS.
    ''' </summary>
    Public Sub ya(ByVal cNetAmt As Decimal, ByVal sCode As String, ByVal sPMS As String)
        SetKey(2, cNetAmt, sCode, sPMS)
    End Sub

    ''' <summary>
    ''' With no arguments, yc fills key 2. With two Strings, yc sets key 3.
    ''' </summary>
    Public Sub yc()
        PopulateKey(2)
    End Sub

    ''' <summary>
    ''' ya(String, String) already sets key 0, so key 3 (sCode, sPMS) is reached through yc;
    ''' yc("C1", "M") is an example.
    ''' </summary>
    Public Sub yc(ByVal sCode As String, ByVal sPMS As String)
        SetKey(3, sCode, sPMS)
    End Sub

    ''' <summary>
    ''' yd fills key 3 from the buffer record.
    ''' </summary>
    Public Sub yd()
        PopulateKey(3)
    End Sub

    ''' <summary>
    ''' Four arguments select key 4: sMarketCode, sCode, dBatchDate, then lInvNum.
    ''' </summary>
    Public Sub ya(ByVal sMarketCode As String, ByVal sCode As String, ByVal dBatchDate As Integer, ByVal lInvNum As Integer)
        SetKey(4, sMarketCode, sCode, dBatchDate, lInvNum)
    End Sub

    ''' <summary>
    ''' ye fills key 4 from the buffer record.
    ''' </summary>
    Public Sub ye()
        PopulateKey(4)
    End Sub

    Public Sub ya(ByVal record As cx)
        ' Only hands the record over; nothing is written until Insert or Update.
        Buf = record
    End Sub

    ''' <summary>
    ''' Wraps Open with all four arguments and returns its Boolean result.
    ''' </summary>
    Public Function ya(ByVal DataPath As String, ByVal FileName As String, ByVal OpenMode As btrOpen, ByVal TrxID As eTrxIDs) As Boolean
        Return Open(DataPath, FileName, OpenMode, TrxID)
    End Function

End Class

''' <summary>
''' Record of the MTWSLIN table.
''' </summary>
Public Class cx
    Inherits WorkRecord

    Public Property sCode As String
    Public Property sSlsp As String
    Public Property sType As String
    Public Property sIO As String
    Public Property dBatchDate As Integer
    Public Property lInvNum As Integer
    Public Property iInvLine As Short
    Public Property sPCat As String
    Public Property sPCode As String
    Public Property sDesc As String
    Public Property sByteAlign As String
    Public Property cUnitPrice As Decimal
    Public Property cUnitCost As Decimal
    Public Property cLineDiscAmt As Decimal
    Public Property sngLineDiscPerc As Single
    Public Property sngOrdQty As Single
    Public Property sngTDQty As Single
    Public Property sngNowQty As Single
    Public Property sngBOQty As Single
    Public Property cCostAmt As Decimal
    Public Property cNetAmt As Decimal
    Public Property cVATAmt As Decimal
    Public Property sngVatRate As Single
    Public Property lBatch As Integer
    Public Property iBatchLine As Short
    Public Property lOrdNum As Integer
    Public Property iOrdLine As Short
    Public Property iVATRate As Short
    Public Property sPMS As String
    Public Property sCommission As String
    Public Property sGMV As String
    Public Property sChgWho As String
    Public Property sMarketCode As String
    Public Property sUserComplete As String
    Public Property sUpdatedStock As String
    Public Property dInvDate As Integer
    Public Property sGSType As String

    ''' <summary>
    ''' Returns the base CRC result for this record as an Integer.
    ''' </summary>
    Public Function xe() As Integer
        Return CRC()
    End Function

End Class
