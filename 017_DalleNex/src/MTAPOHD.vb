Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the purchase order header table (MTAPOHD). The properties read and write the current
''' record in mClass, and database calls go through mFile.
''' </summary>
Public Class MTAPOHD
    Implements IMTAPOHD

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAPOHD

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAPOHDFile

    ' Properties
    Public Property sCode() As String Implements IMTAPOHD.sCode
        Get
            sCode = Me.mClass.sCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCode = Value
        End Set
    End Property
    Public Property sStatus() As String Implements IMTAPOHD.sStatus
        Get
            sStatus = Me.mClass.sStatus
        End Get
        Set(ByVal Value As String)
            Me.mClass.sStatus = Value
        End Set
    End Property
    Public Property sComplete() As String Implements IMTAPOHD.sComplete
        Get
            sComplete = Me.mClass.sComplete
        End Get
        Set(ByVal Value As String)
            Me.mClass.sComplete = Value
        End Set
    End Property
    Public Property sByteAlign1() As String Implements IMTAPOHD.sByteAlign1
        Get
            sByteAlign1 = Me.mClass.sByteAlign1
        End Get
        Set(ByVal Value As String)
            Me.mClass.sByteAlign1 = Value
        End Set
    End Property
    ''' <summary>
    ''' lPONum is an Integer (32-bit), so the purchase order numbers passed to SearchByKey2,
    ''' SearchByKey3, SearchByKey6 and SearchByKey7 range from -2,147,483,648 to 2,147,483,647. With
    ''' Option Strict Off, assigning a larger Long such as 3,000,000,000 compiles but throws an
    ''' OverflowException at the implicit conversion.
    ''' </summary>
    Public Property lPONum() As Integer Implements IMTAPOHD.lPONum
        Get
            lPONum = Me.mClass.lPONum
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lPONum = Value
        End Set
    End Property
    ''' <summary>
    ''' dPODate and the other d-prefixed members are plain Integer values. No conversion happens
    ''' here, so callers must supply the same integer form the stored records use. SearchByKey1 and
    ''' SearchByKey4 take that same value.
    ''' </summary>
    Public Property dPODate() As Integer Implements IMTAPOHD.dPODate
        Get
            dPODate = Me.mClass.dPODate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dPODate = Value
        End Set
    End Property
    Public Property dLstInv() As Integer Implements IMTAPOHD.dLstInv
        Get
            dLstInv = Me.mClass.dLstInv
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dLstInv = Value
        End Set
    End Property
    Public Property dExpRecDate() As Integer Implements IMTAPOHD.dExpRecDate
        Get
            dExpRecDate = Me.mClass.dExpRecDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dExpRecDate = Value
        End Set
    End Property
    Public Property sSupName() As String Implements IMTAPOHD.sSupName
        Get
            sSupName = Me.mClass.sSupName
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSupName = Value
        End Set
    End Property
    Public Property sSupPostCode() As String Implements IMTAPOHD.sSupPostCode
        Get
            sSupPostCode = Me.mClass.sSupPostCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSupPostCode = Value
        End Set
    End Property
    Public Property sSupCountry() As String Implements IMTAPOHD.sSupCountry
        Get
            sSupCountry = Me.mClass.sSupCountry
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSupCountry = Value
        End Set
    End Property
    Public Property sSupEmail() As String Implements IMTAPOHD.sSupEmail
        Get
            sSupEmail = Me.mClass.sSupEmail
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSupEmail = Value
        End Set
    End Property
    Public Property sSupContact() As String Implements IMTAPOHD.sSupContact
        Get
            sSupContact = Me.mClass.sSupContact
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSupContact = Value
        End Set
    End Property
    Public Property sSupECCode() As String Implements IMTAPOHD.sSupECCode
        Get
            sSupECCode = Me.mClass.sSupECCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSupECCode = Value
        End Set
    End Property
    Public Property sShpCode() As String Implements IMTAPOHD.sShpCode
        Get
            sShpCode = Me.mClass.sShpCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sShpCode = Value
        End Set
    End Property
    Public Property sShpName() As String Implements IMTAPOHD.sShpName
        Get
            sShpName = Me.mClass.sShpName
        End Get
        Set(ByVal Value As String)
            Me.mClass.sShpName = Value
        End Set
    End Property
    ''' <summary>
    ''' The index x is passed straight to mClass.sShpAddr with no bounds check in this class. Its
    ''' valid range is therefore set by clsMTAPOHD, and an out-of-range x fails there, not here.
    ''' </summary>
    Public Property sShpAddr(ByVal x As Integer) As String Implements IMTAPOHD.sShpAddr
        Get
            sShpAddr = Me.mClass.sShpAddr(x)
        End Get
        Set(ByVal Value As String)
            Me.mClass.sShpAddr(x) = Value
        End Set
    End Property
    Public Property sShpPostCode() As String Implements IMTAPOHD.sShpPostCode
        Get
            sShpPostCode = Me.mClass.sShpPostCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sShpPostCode = Value
        End Set
    End Property
    Public Property sShpCountry() As String Implements IMTAPOHD.sShpCountry
        Get
            sShpCountry = Me.mClass.sShpCountry
        End Get
        Set(ByVal Value As String)
            Me.mClass.sShpCountry = Value
        End Set
    End Property
    Public Property sShpEmail() As String Implements IMTAPOHD.sShpEmail
        Get
            sShpEmail = Me.mClass.sShpEmail
        End Get
        Set(ByVal Value As String)
            Me.mClass.sShpEmail = Value
        End Set
    End Property
    Public Property sShpContact() As String Implements IMTAPOHD.sShpContact
        Get
            sShpContact = Me.mClass.sShpContact
        End Get
        Set(ByVal Value As String)
            Me.mClass.sShpContact = Value
        End Set
    End Property
    Public Property sShpECCode() As String Implements IMTAPOHD.sShpECCode
        Get
            sShpECCode = Me.mClass.sShpECCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sShpECCode = Value
        End Set
    End Property
    ''' <summary>
    ''' iCopies, iDiscDays, iInvDiscDays and iISDelMode are Short, range -32,768 to 32,767. Under
    ''' Option Strict Off an Integer such as 40000 assigned here converts implicitly and throws an
    ''' OverflowException.
    ''' </summary>
    Public Property iCopies() As Short Implements IMTAPOHD.iCopies
        Get
            iCopies = Me.mClass.iCopies
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iCopies = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTAPOHD.sDesc
        Get
            sDesc = Me.mClass.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDesc = Value
        End Set
    End Property
    Public Property sSuppord() As String Implements IMTAPOHD.sSuppord
        Get
            sSuppord = Me.mClass.sSuppord
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSuppord = Value
        End Set
    End Property
    Public Property sShipVia() As String Implements IMTAPOHD.sShipVia
        Get
            sShipVia = Me.mClass.sShipVia
        End Get
        Set(ByVal Value As String)
            Me.mClass.sShipVia = Value
        End Set
    End Property
    Public Property sVATType() As String Implements IMTAPOHD.sVATType
        Get
            sVATType = Me.mClass.sVATType
        End Get
        Set(ByVal Value As String)
            Me.mClass.sVATType = Value
        End Set
    End Property
    ''' <summary>
    ''' No relation between iDiscDays and dDiscDue is computed in this class. Setting one does not
    ''' update the other.
    ''' </summary>
    Public Property iDiscDays() As Short Implements IMTAPOHD.iDiscDays
        Get
            iDiscDays = Me.mClass.iDiscDays
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iDiscDays = Value
        End Set
    End Property
    ''' <summary>
    ''' sngDiscPerc is a Single, which holds about 7 significant digits. A value like 12.5 is stored
    ''' exactly, but 0.1 is only approximated, so equality tests against a Decimal or Double can
    ''' fail.
    ''' </summary>
    Public Property sngDiscPerc() As Single Implements IMTAPOHD.sngDiscPerc
        Get
            sngDiscPerc = Me.mClass.sngDiscPerc
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngDiscPerc = Value
        End Set
    End Property
    Public Property dInvDate() As Integer Implements IMTAPOHD.dInvDate
        Get
            dInvDate = Me.mClass.dInvDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dInvDate = Value
        End Set
    End Property
    Public Property sInvNum() As String Implements IMTAPOHD.sInvNum
        Get
            sInvNum = Me.mClass.sInvNum
        End Get
        Set(ByVal Value As String)
            Me.mClass.sInvNum = Value
        End Set
    End Property
    ''' <summary>
    ''' sngInvDiscPerc has the same Single precision limits as sngDiscPerc.
    ''' </summary>
    Public Property sngInvDiscPerc() As Single Implements IMTAPOHD.sngInvDiscPerc
        Get
            sngInvDiscPerc = Me.mClass.sngInvDiscPerc
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngInvDiscPerc = Value
        End Set
    End Property
    Public Property iInvDiscDays() As Short Implements IMTAPOHD.iInvDiscDays
        Get
            iInvDiscDays = Me.mClass.iInvDiscDays
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iInvDiscDays = Value
        End Set
    End Property
    Public Property iISDelMode() As Short Implements IMTAPOHD.iISDelMode
        Get
            iISDelMode = Me.mClass.iISDelMode
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iISDelMode = Value
        End Set
    End Property
    Public Property sISDelTerms() As String Implements IMTAPOHD.sISDelTerms
        Get
            sISDelTerms = Me.mClass.sISDelTerms
        End Get
        Set(ByVal Value As String)
            Me.mClass.sISDelTerms = Value
        End Set
    End Property
    ''' <summary>
    ''' sApproved follows the same indexing as sShpAddr. x goes to mClass unchanged, with its range
    ''' fixed by clsMTAPOHD.
    ''' </summary>
    Public Property sApproved(ByVal x As Integer) As String Implements IMTAPOHD.sApproved
        Get
            sApproved = Me.mClass.sApproved(x)
        End Get
        Set(ByVal Value As String)
            Me.mClass.sApproved(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' MarshalAs(UnmanagedType.Currency) on the return type makes COM callers receive this Decimal
    ''' as an OLE Currency, a 64-bit integer scaled by 10,000. A value such as 12.34567 cannot cross
    ''' unchanged, because Currency keeps only 4 decimal places. Magnitudes beyond about 922
    ''' trillion cannot be marshalled at all. .NET callers get the full Decimal, since the attribute
    ''' applies only across interop.
    ''' </summary>
    Public Property cNetAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPOHD.cNetAmt
        Get
            cNetAmt = Me.mClass.cNetAmt(x)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cNetAmt(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' cVATAmt has the same Currency marshalling as cNetAmt, and x is likewise unchecked here.
    ''' </summary>
    Public Property cVATAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPOHD.cVATAmt
        Get
            cVATAmt = Me.mClass.cVATAmt(x)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cVATAmt(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' cDiscAmt, cDiscAblAmt, cServAmt and cOrdAmt carry the same Currency attribute but take no
    ''' index. Nothing in this class derives any of them from cNetAmt or cVATAmt, so callers must
    ''' set each one themselves.
    ''' </summary>
    Public Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPOHD.cDiscAmt
        Get
            cDiscAmt = Me.mClass.cDiscAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cDiscAmt = Value
        End Set
    End Property
    Public Property cDiscAblAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPOHD.cDiscAblAmt
        Get
            cDiscAblAmt = Me.mClass.cDiscAblAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cDiscAblAmt = Value
        End Set
    End Property
    Public Property dDiscDue() As Integer Implements IMTAPOHD.dDiscDue
        Get
            dDiscDue = Me.mClass.dDiscDue
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dDiscDue = Value
        End Set
    End Property
    Public Property sCostCentre() As String Implements IMTAPOHD.sCostCentre
        Get
            sCostCentre = Me.mClass.sCostCentre
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCostCentre = Value
        End Set
    End Property
    Public Property sGS() As String Implements IMTAPOHD.sGS
        Get
            sGS = Me.mClass.sGS
        End Get
        Set(ByVal Value As String)
            Me.mClass.sGS = Value
        End Set
    End Property
    Public Property cServAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPOHD.cServAmt
        Get
            cServAmt = Me.mClass.cServAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cServAmt = Value
        End Set
    End Property
    Public Property dBatchDate() As Integer Implements IMTAPOHD.dBatchDate
        Get
            dBatchDate = Me.mClass.dBatchDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dBatchDate = Value
        End Set
    End Property
    Public Property lBatch() As Integer Implements IMTAPOHD.lBatch
        Get
            lBatch = Me.mClass.lBatch
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lBatch = Value
        End Set
    End Property
    Public Property sInvComplete() As String Implements IMTAPOHD.sInvComplete
        Get
            sInvComplete = Me.mClass.sInvComplete
        End Get
        Set(ByVal Value As String)
            Me.mClass.sInvComplete = Value
        End Set
    End Property
    Public Property sUserComplete() As String Implements IMTAPOHD.sUserComplete
        Get
            sUserComplete = Me.mClass.sUserComplete
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUserComplete = Value
        End Set
    End Property
    Public Property sOrderedBy() As String Implements IMTAPOHD.sOrderedBy
        Get
            sOrderedBy = Me.mClass.sOrderedBy
        End Get
        Set(ByVal Value As String)
            Me.mClass.sOrderedBy = Value
        End Set
    End Property
    ''' <summary>
    ''' sChgWho and dChgDate are not stamped by Update or Insert in this class. They hold only what
    ''' callers assign or what a Find loads.
    ''' </summary>
    Public Property sChgWho() As String Implements IMTAPOHD.sChgWho
        Get
            sChgWho = Me.mClass.sChgWho
        End Get
        Set(ByVal Value As String)
            Me.mClass.sChgWho = Value
        End Set
    End Property
    Public Property dChgDate() As Integer Implements IMTAPOHD.dChgDate
        Get
            dChgDate = Me.mClass.dChgDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dChgDate = Value
        End Set
    End Property
    Public Property lEDIVersion() As Integer Implements IMTAPOHD.lEDIVersion
        Get
            lEDIVersion = Me.mClass.lEDIVersion
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lEDIVersion = Value
        End Set
    End Property
    Public Property cOrdAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPOHD.cOrdAmt
        Get
            cOrdAmt = Me.mClass.cOrdAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cOrdAmt = Value
        End Set
    End Property
    Public Property sTagCode() As String Implements IMTAPOHD.sTagCode
        Get
            sTagCode = Me.mClass.sTagCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sTagCode = Value
        End Set
    End Property
    Public Property sDropShipToCustomer() As String Implements IMTAPOHD.sDropShipToCustomer
        Get
            sDropShipToCustomer = Me.mClass.sDropShipToCustomer
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDropShipToCustomer = Value
        End Set
    End Property
    Public Property sDropShipCustCode() As String Implements IMTAPOHD.sDropShipCustCode
        Get
            sDropShipCustCode = Me.mClass.sDropShipCustCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDropShipCustCode = Value
        End Set
    End Property
    Public Property dExpPayDate() As Integer Implements IMTAPOHD.dExpPayDate
        Get
            dExpPayDate = Me.mClass.dExpPayDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dExpPayDate = Value
        End Set
    End Property
    Public Property sUnused() As String Implements IMTAPOHD.sUnused
        Get
            sUnused = Me.mClass.sUnused
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUnused = Value
        End Set
    End Property

    ''' <summary>
    ''' mFile must be created first because mClass is not built here; it is the buffer handed out by
    ''' mFile.ClassBuffer(). Swapping the two lines would call ClassBuffer on Nothing and throw a
    ''' NullReferenceException.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTAPOHDFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    ''' <summary>
    ''' Returns True only when mFile's Length equals mClass.RecordLength. For example, 400 against
    ''' 400 gives True, and 400 against 396 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPOHD.RecordLengthIsValid
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    ''' <summary>
    ''' This class stores no error state of its own. Every database call here delegates to mFile, so
    ''' the code returned is whatever mFile reports.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTAPOHD.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    ''' <summary>
    ''' NewTable's constructor has already taken its own mClass from its own mFile, which is why
    ''' CopyFrom can be called on it straight away. The result is returned as IMTAPOHD rather than
    ''' the concrete class.
    ''' </summary>
    Public Function Clone() As IMTAPOHD Implements IMTAPOHD.Clone
        Dim NewTable As New MTAPOHD
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    ''' <summary>
    ''' The value is computed from whichever record mClass holds at the call. A Find, an Insert or
    ''' any property set in between changes the input, so take it again after each of these.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAPOHD.CRC
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAPOHD.TableName
        Get
            ' TableName, Count and Length are read from mFile on every access; none of them is
            ' cached here.
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAPOHD.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAPOHD.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    ''' <summary>
    ''' ReIndex returns mFile's result and does not reassign mClass afterwards.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTAPOHD.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    ''' <summary>
    ''' All four arguments, including the defaults of an empty FileName, btrOpen.Normal and
    ''' eTrxIDs.eTrxNone, go to mFile.Open unchanged. No path handling or validation is added in
    ''' this class.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAPOHD.Open
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    ''' <summary>
    ''' Close does not touch mClass in this class.
    ''' </summary>
    Public Function Close() As Boolean Implements IMTAPOHD.Close
        Close = Me.mFile.Close
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchByCode make the identical call to mFile.SearchByKey0, and every later
    ''' key number has a similar alias pair. Behaviour for a key therefore lives in mFile, not in
    ''' either name. No Search method reassigns mClass, so properties keep showing the previously
    ''' loaded record until a Find call runs.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sCode As String) Implements IMTAPOHD.SearchByKey0
        Me.mFile.SearchByKey0(sCode)
    End Sub
    Public Sub SearchByCode(ByVal sCode As String) Implements IMTAPOHD.SearchByCode
        Me.mFile.SearchByKey0(sCode)
    End Sub
    ''' <summary>
    ''' PopulateKeyN takes no arguments and passes straight to mFile. Like the Search methods, it
    ''' leaves mClass as it is.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAPOHD.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    ''' <summary>
    ''' Key 1 combines sCode with dPODate in that order, and SearchByCodePODate keeps the same
    ''' order.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sCode As String, ByVal dPODate As Integer) Implements IMTAPOHD.SearchByKey1
        Me.mFile.SearchByKey1(sCode, dPODate)
    End Sub
    Public Sub SearchByCodePODate(ByVal sCode As String, ByVal dPODate As Integer) Implements IMTAPOHD.SearchByCodePODate
        Me.mFile.SearchByKey1(sCode, dPODate)
    End Sub
    Public Sub PopulateKey1() Implements IMTAPOHD.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    ''' <summary>
    ''' Key 2 pairs sStatus with lPONum, in the same order as its alias SearchByStatusPONum.
    ''' </summary>
    Public Sub SearchByKey2(ByVal sStatus As String, ByVal lPONum As Integer) Implements IMTAPOHD.SearchByKey2
        Me.mFile.SearchByKey2(sStatus, lPONum)
    End Sub
    Public Sub SearchByStatusPONum(ByVal sStatus As String, ByVal lPONum As Integer) Implements IMTAPOHD.SearchByStatusPONum
        Me.mFile.SearchByKey2(sStatus, lPONum)
    End Sub
    Public Sub PopulateKey2() Implements IMTAPOHD.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub
    ''' <summary>
    ''' Key 3 takes lPONum alone, whereas keys 2, 6 and 7 each pair it with a string field placed
    ''' first.
    ''' </summary>
    Public Sub SearchByKey3(ByVal lPONum As Integer) Implements IMTAPOHD.SearchByKey3
        Me.mFile.SearchByKey3(lPONum)
    End Sub
    Public Sub SearchByPONum(ByVal lPONum As Integer) Implements IMTAPOHD.SearchByPONum
        Me.mFile.SearchByKey3(lPONum)
    End Sub
    Public Sub PopulateKey3() Implements IMTAPOHD.PopulateKey3
        Me.mFile.PopulateKey3()
    End Sub
    ''' <summary>
    ''' Key 4 takes dPODate alone, while key 1 pairs it with sCode.
    ''' </summary>
    Public Sub SearchByKey4(ByVal dPODate As Integer) Implements IMTAPOHD.SearchByKey4
        Me.mFile.SearchByKey4(dPODate)
    End Sub
    Public Sub SearchByPODate(ByVal dPODate As Integer) Implements IMTAPOHD.SearchByPODate
        Me.mFile.SearchByKey4(dPODate)
    End Sub
    Public Sub PopulateKey4() Implements IMTAPOHD.PopulateKey4
        Me.mFile.PopulateKey4()
    End Sub
    ''' <summary>
    ''' Key 5 takes sOrderedBy as its only value.
    ''' </summary>
    Public Sub SearchByKey5(ByVal sOrderedBy As String) Implements IMTAPOHD.SearchByKey5
        Me.mFile.SearchByKey5(sOrderedBy)
    End Sub
    Public Sub SearchByOrderedBy(ByVal sOrderedBy As String) Implements IMTAPOHD.SearchByOrderedBy
        Me.mFile.SearchByKey5(sOrderedBy)
    End Sub
    Public Sub PopulateKey5() Implements IMTAPOHD.PopulateKey5
        Me.mFile.PopulateKey5()
    End Sub
    ''' <summary>
    ''' Key 6 pairs sCode with lPONum. Key 1 starts with the same sCode but pairs it with dPODate
    ''' instead.
    ''' </summary>
    Public Sub SearchByKey6(ByVal sCode As String, ByVal lPONum As Integer) Implements IMTAPOHD.SearchByKey6
        Me.mFile.SearchByKey6(sCode, lPONum)
    End Sub
    Public Sub SearchByCodePONum(ByVal sCode As String, ByVal lPONum As Integer) Implements IMTAPOHD.SearchByCodePONum
        Me.mFile.SearchByKey6(sCode, lPONum)
    End Sub
    Public Sub PopulateKey6() Implements IMTAPOHD.PopulateKey6
        Me.mFile.PopulateKey6()
    End Sub
    ''' <summary>
    ''' Key 7 pairs sSuppord with lPONum, and SearchBySuppordPONum is its alias.
    ''' </summary>
    Public Sub SearchByKey7(ByVal sSuppord As String, ByVal lPONum As Integer) Implements IMTAPOHD.SearchByKey7
        Me.mFile.SearchByKey7(sSuppord, lPONum)
    End Sub
    Public Sub SearchBySuppordPONum(ByVal sSuppord As String, ByVal lPONum As Integer) Implements IMTAPOHD.SearchBySuppordPONum
        Me.mFile.SearchByKey7(sSuppord, lPONum)
    End Sub
    Public Sub PopulateKey7() Implements IMTAPOHD.PopulateKey7
        Me.mFile.PopulateKey7()
    End Sub

    ''' <summary>
    ''' Each Find method returns mFile's Boolean and then reassigns mClass from mFile.ClassBuffer()
    ''' whether the result is True or False. After a failed search, properties read whatever that
    ''' buffer now holds, so check the result before trusting any field. LockType defaults to
    ''' btrLock.None and is passed through unchanged.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOHD.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOHD.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOHD.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOHD.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOHD.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' FindNext, and likewise FindPrevious, takes no key argument. Any position it moves from is
    ''' held in mFile, not in this class.
    ''' </summary>
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOHD.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOHD.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOHD.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' Update returns mFile's result and, unlike the Find methods and Insert, does not reassign
    ''' mClass afterwards.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAPOHD.Update
        Update = Me.mFile.Update()
    End Function
    ''' <summary>
    ''' Insert passes Me as the source to InsertFromSimilarTable, so both insert paths share that
    ''' one body.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTAPOHD.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' The source's mClass.Clone result becomes mFile's buffer, mFile inserts it, and then mClass
    ''' is refreshed from mFile. Afterwards this instance's properties show the buffer as mFile left
    ''' it. Table may be Me or another MTAPOHD, and it must be the concrete class to reach its
    ''' Friend mClass. Passing Nothing throws a NullReferenceException at Table.mClass.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAPOHD) As Boolean Implements IMTAPOHD.InsertFromSimilarTable
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' Zap returns mFile's result, and mClass is not refreshed here.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAPOHD.Zap
        Zap = Me.mFile.Zap()
    End Function
End Class
