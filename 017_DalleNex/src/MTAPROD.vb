Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the product table (MTAPROD). The properties read and write the current record in mClass,
''' and database calls go through mFile.
''' </summary>
Public Class MTAPROD
    Implements IMTAPROD

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAPROD

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAPRODFile

    ' Properties
    Public Property sCategory() As String Implements IMTAPROD.sCategory
        Get
            ' Each property reads or writes only the in-memory record held in mClass, and nothing
            ' reaches the database until Update or Insert runs. A later Find call reassigns mClass
            ' from mFile, so what these properties return afterwards depends on the buffer mFile
            ' holds after that call.
            sCategory = Me.mClass.sCategory
        End Get
        Set(ByVal Value As String)
            ' No length check, trimming or padding happens in this setter. The value goes to
            ' mClass unchanged, and any limit on the stored text is applied further down, if at
            ' all.
            Me.mClass.sCategory = Value
        End Set
    End Property
    ''' <summary>
    ''' The name matches the parameter of SearchByKey1 and the second parameter of SearchByKey2,
    ''' SearchByKey6 and SearchByKey8. A code set here is a record value only, though: those
    ''' searches take their key values as arguments, not from this property.
    ''' </summary>
    Public Property sCode() As String Implements IMTAPROD.sCode
        Get
            sCode = Me.mClass.sCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCode = Value
        End Set
    End Property
    ''' <summary>
    ''' The name matches the first parameter of SearchByKey6 and SearchByTypeCode, where it is
    ''' paired with a code.
    ''' </summary>
    Public Property sType() As String Implements IMTAPROD.sType
        Get
            sType = Me.mClass.sType
        End Get
        Set(ByVal Value As String)
            Me.mClass.sType = Value
        End Set
    End Property
    ''' <summary>
    ''' The name matches the parameter of SearchByKey3 and SearchByDesc.
    ''' </summary>
    Public Property sDesc() As String Implements IMTAPROD.sDesc
        Get
            sDesc = Me.mClass.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDesc = Value
        End Set
    End Property
    ''' <summary>
    ''' Held as a String rather than a Boolean, so no True/False conversion happens here. Callers
    ''' see and must compare whatever text is stored.
    ''' </summary>
    Public Property sDiscontinued() As String Implements IMTAPROD.sDiscontinued
        Get
            sDiscontinued = Me.mClass.sDiscontinued
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDiscontinued = Value
        End Set
    End Property
    ''' <summary>
    ''' Short holds -32768 to 32767. Under Option Strict Off, assigning an Integer such as 40000
    ''' compiles but throws an OverflowException at run time, in the caller's conversion before this
    ''' setter runs.
    ''' </summary>
    Public Property iLastLead() As Short Implements IMTAPROD.iLastLead
        Get
            iLastLead = Me.mClass.iLastLead
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iLastLead = Value
        End Set
    End Property
    Public Property iAvgLead() As Short Implements IMTAPROD.iAvgLead
        Get
            iAvgLead = Me.mClass.iAvgLead
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iAvgLead = Value
        End Set
    End Property
    ''' <summary>
    ''' The same Short range applies here. Nothing in this wrapper derives this value from iLastLead
    ''' or iAvgLead; each of the three is stored independently.
    ''' </summary>
    Public Property iTimeAvgCalc() As Short Implements IMTAPROD.iTimeAvgCalc
        Get
            iTimeAvgCalc = Me.mClass.iTimeAvgCalc
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iTimeAvgCalc = Value
        End Set
    End Property
    ''' <summary>
    ''' A Short, so fractional rates cannot be held in this field. For example, 17.5 assigned under
    ''' Option Strict Off is rounded to a whole number on conversion.
    ''' </summary>
    Public Property iVATRate() As Short Implements IMTAPROD.iVATRate
        Get
            iVATRate = Me.mClass.iVATRate
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iVATRate = Value
        End Set
    End Property
    Public Property sGS() As String Implements IMTAPROD.sGS
        Get
            sGS = Me.mClass.sGS
        End Get
        Set(ByVal Value As String)
            Me.mClass.sGS = Value
        End Set
    End Property
    Public Property sSerialNo() As String Implements IMTAPROD.sSerialNo
        Get
            sSerialNo = Me.mClass.sSerialNo
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSerialNo = Value
        End Set
    End Property
    ''' <summary>
    ''' MarshalAs(UnmanagedType.Currency) makes COM callers receive this Decimal as an OLE CURRENCY,
    ''' an 8-byte integer scaled by 10000. For example, 19.99 travels as 199900. .NET callers still
    ''' get a plain Decimal.
    ''' </summary>
    Public Property cStdCost() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROD.cStdCost
        Get
            cStdCost = Me.mClass.cStdCost
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cStdCost = Value
        End Set
    End Property
    ''' <summary>
    ''' CURRENCY keeps four decimal places and a range of about plus or minus 922 trillion. A
    ''' Decimal outside that range cannot be marshalled to COM callers, although .NET callers can
    ''' still store it in mClass.
    ''' </summary>
    Public Property cAvgCost() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROD.cAvgCost
        Get
            cAvgCost = Me.mClass.cAvgCost
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cAvgCost = Value
        End Set
    End Property
    Public Property cLastCost() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROD.cLastCost
        Get
            cLastCost = Me.mClass.cLastCost
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cLastCost = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter and setter pass the Decimal straight through. The Currency attribute affects only
    ''' how the value crosses a COM boundary, not what mClass stores.
    ''' </summary>
    Public Property cRetailPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROD.cRetailPrice
        Get
            cRetailPrice = Me.mClass.cRetailPrice
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cRetailPrice = Value
        End Set
    End Property
    ''' <summary>
    ''' The index x is forwarded to mClass unchanged, with no bounds check here. Which values of x
    ''' are valid is decided by mClass, and an out-of-range index fails there, not in this wrapper.
    ''' </summary>
    Public Property sngStdDiscPerc(ByVal x As Integer) As Single Implements IMTAPROD.sngStdDiscPerc
        Get
            sngStdDiscPerc = Me.mClass.sngStdDiscPerc(x)
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngStdDiscPerc(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' Each element marshals to COM as CURRENCY, like the other Decimal properties. The index x is
    ''' again passed through without checking.
    ''' </summary>
    Public Property cQtyPrice(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROD.cQtyPrice
        Get
            cQtyPrice = Me.mClass.cQtyPrice(x)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cQtyPrice(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' Single quantities keep about 7 significant digits. For example, 16777217 assigned here reads
    ''' back as 16777216, so large or very precise quantities lose accuracy.
    ''' </summary>
    Public Property sngQtyBreak(ByVal x As Integer) As Single Implements IMTAPROD.sngQtyBreak
        Get
            sngQtyBreak = Me.mClass.sngQtyBreak(x)
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngQtyBreak(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' Stock and order quantities are separate stored fields with their own setters. This wrapper
    ''' never adds or subtracts them from one another.
    ''' </summary>
    Public Property sngQtyInStock() As Single Implements IMTAPROD.sngQtyInStock
        Get
            sngQtyInStock = Me.mClass.sngQtyInStock
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngQtyInStock = Value
        End Set
    End Property
    Public Property sngQtyOnSO() As Single Implements IMTAPROD.sngQtyOnSO
        Get
            sngQtyOnSO = Me.mClass.sngQtyOnSO
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngQtyOnSO = Value
        End Set
    End Property
    Public Property sngQtyOnPO() As Single Implements IMTAPROD.sngQtyOnPO
        Get
            sngQtyOnPO = Me.mClass.sngQtyOnPO
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngQtyOnPO = Value
        End Set
    End Property
    Public Property sngQtyOnBO() As Single Implements IMTAPROD.sngQtyOnBO
        Get
            sngQtyOnBO = Me.mClass.sngQtyOnBO
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngQtyOnBO = Value
        End Set
    End Property
    ''' <summary>
    ''' sngQtyAvail is stored, not computed from sngQtyInStock, sngQtyOnSO, sngQtyOnPO or
    ''' sngQtyOnBO. Code that changes those must set this field too if it is meant to agree with
    ''' them.
    ''' </summary>
    Public Property sngQtyAvail() As Single Implements IMTAPROD.sngQtyAvail
        Get
            sngQtyAvail = Me.mClass.sngQtyAvail
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngQtyAvail = Value
        End Set
    End Property
    Public Property sngQtyOnDisplay() As Single Implements IMTAPROD.sngQtyOnDisplay
        Get
            sngQtyOnDisplay = Me.mClass.sngQtyOnDisplay
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngQtyOnDisplay = Value
        End Set
    End Property
    Public Property sngQtyInQuarantine() As Single Implements IMTAPROD.sngQtyInQuarantine
        Get
            sngQtyInQuarantine = Me.mClass.sngQtyInQuarantine
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngQtyInQuarantine = Value
        End Set
    End Property
    ''' <summary>
    ''' Dates in this table are held as 32-bit Integers, not Date values. No date conversion or
    ''' validation happens in these properties.
    ''' </summary>
    Public Property dLastSale() As Integer Implements IMTAPROD.dLastSale
        Get
            dLastSale = Me.mClass.dLastSale
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dLastSale = Value
        End Set
    End Property
    Public Property dLastReceipt() As Integer Implements IMTAPROD.dLastReceipt
        Get
            dLastReceipt = Me.mClass.dLastReceipt
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dLastReceipt = Value
        End Set
    End Property
    Public Property dLastPurch() As Integer Implements IMTAPROD.dLastPurch
        Get
            dLastPurch = Me.mClass.dLastPurch
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dLastPurch = Value
        End Set
    End Property
    ''' <summary>
    ''' Despite the l prefix, this is a VB.NET Integer, which is 32 bits.
    ''' </summary>
    Public Property lLastPONum() As Integer Implements IMTAPROD.lLastPONum
        Get
            lLastPONum = Me.mClass.lLastPONum
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lLastPONum = Value
        End Set
    End Property
    Public Property dExpires() As Integer Implements IMTAPROD.dExpires
        Get
            dExpires = Me.mClass.dExpires
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dExpires = Value
        End Set
    End Property
    ''' <summary>
    ''' The name matches the parameter of SearchByKey4 and SearchByBinNo.
    ''' </summary>
    Public Property sBinNo() As String Implements IMTAPROD.sBinNo
        Get
            sBinNo = Me.mClass.sBinNo
        End Get
        Set(ByVal Value As String)
            Me.mClass.sBinNo = Value
        End Set
    End Property
    ''' <summary>
    ''' The name matches the first parameter of SearchByKey8 and SearchBySuppCodeCode.
    ''' </summary>
    Public Property sSuppCode() As String Implements IMTAPROD.sSuppCode
        Get
            sSuppCode = Me.mClass.sSuppCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSuppCode = Value
        End Set
    End Property
    Public Property sSuppProdCode() As String Implements IMTAPROD.sSuppProdCode
        Get
            sSuppProdCode = Me.mClass.sSuppProdCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSuppProdCode = Value
        End Set
    End Property
    Public Property sSuppProdDesc() As String Implements IMTAPROD.sSuppProdDesc
        Get
            sSuppProdDesc = Me.mClass.sSuppProdDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSuppProdDesc = Value
        End Set
    End Property
    ''' <summary>
    ''' A Single like the stock quantities, so the same 7-digit precision limit applies.
    ''' </summary>
    Public Property sngSuppMinOrdQty() As Single Implements IMTAPROD.sngSuppMinOrdQty
        Get
            sngSuppMinOrdQty = Me.mClass.sngSuppMinOrdQty
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngSuppMinOrdQty = Value
        End Set
    End Property
    Public Property sAlternateProductCode() As String Implements IMTAPROD.sAlternateProductCode
        Get
            sAlternateProductCode = Me.mClass.sAlternateProductCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sAlternateProductCode = Value
        End Set
    End Property
    Public Property sUnitType() As String Implements IMTAPROD.sUnitType
        Get
            sUnitType = Me.mClass.sUnitType
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUnitType = Value
        End Set
    End Property
    Public Property sUnitWeightDesc() As String Implements IMTAPROD.sUnitWeightDesc
        Get
            sUnitWeightDesc = Me.mClass.sUnitWeightDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUnitWeightDesc = Value
        End Set
    End Property
    Public Property sngUnitQty() As Single Implements IMTAPROD.sngUnitQty
        Get
            sngUnitQty = Me.mClass.sngUnitQty
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngUnitQty = Value
        End Set
    End Property
    Public Property sngUnitWeight() As Single Implements IMTAPROD.sngUnitWeight
        Get
            sngUnitWeight = Me.mClass.sngUnitWeight
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngUnitWeight = Value
        End Set
    End Property
    Public Property sISCommCode() As String Implements IMTAPROD.sISCommCode
        Get
            sISCommCode = Me.mClass.sISCommCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sISCommCode = Value
        End Set
    End Property
    Public Property sngISSuppUnits() As Single Implements IMTAPROD.sngISSuppUnits
        Get
            sngISSuppUnits = Me.mClass.sngISSuppUnits
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngISSuppUnits = Value
        End Set
    End Property
    Public Property sngReOrdLvl() As Single Implements IMTAPROD.sngReOrdLvl
        Get
            sngReOrdLvl = Me.mClass.sngReOrdLvl
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngReOrdLvl = Value
        End Set
    End Property
    Public Property sngReOrdQty() As Single Implements IMTAPROD.sngReOrdQty
        Get
            sngReOrdQty = Me.mClass.sngReOrdQty
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngReOrdQty = Value
        End Set
    End Property
    ''' <summary>
    ''' The name matches the parameter of SearchByKey5 and SearchByANACode.
    ''' </summary>
    Public Property sANACode() As String Implements IMTAPROD.sANACode
        Get
            sANACode = Me.mClass.sANACode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sANACode = Value
        End Set
    End Property
    ''' <summary>
    ''' lSalesAcc, iSalesAccPerc and sSalesDep each forward their index x to mClass unchanged.
    ''' Nothing here checks that the percentages across indexes add up to any total.
    ''' </summary>
    Public Property lSalesAcc(ByVal x As Integer) As Integer Implements IMTAPROD.lSalesAcc
        Get
            lSalesAcc = Me.mClass.lSalesAcc(x)
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lSalesAcc(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' The percentage is a Short, so it holds whole numbers only, from -32768 to 32767.
    ''' </summary>
    Public Property iSalesAccPerc(ByVal x As Integer) As Short Implements IMTAPROD.iSalesAccPerc
        Get
            iSalesAccPerc = Me.mClass.iSalesAccPerc(x)
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iSalesAccPerc(x) = Value
        End Set
    End Property
    Public Property sFreeSpace1() As String Implements IMTAPROD.sFreeSpace1
        Get
            sFreeSpace1 = Me.mClass.sFreeSpace1
        End Get
        Set(ByVal Value As String)
            Me.mClass.sFreeSpace1 = Value
        End Set
    End Property
    ''' <summary>
    ''' lCostAcc and lStockAcc are single values, while sales accounts are indexed by x.
    ''' </summary>
    Public Property lCostAcc() As Integer Implements IMTAPROD.lCostAcc
        Get
            lCostAcc = Me.mClass.lCostAcc
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lCostAcc = Value
        End Set
    End Property
    Public Property lStockAcc() As Integer Implements IMTAPROD.lStockAcc
        Get
            lStockAcc = Me.mClass.lStockAcc
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lStockAcc = Value
        End Set
    End Property
    Public Property sSalesDep(ByVal x As Integer) As String Implements IMTAPROD.sSalesDep
        Get
            sSalesDep = Me.mClass.sSalesDep(x)
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSalesDep(x) = Value
        End Set
    End Property
    Public Property sCostDep() As String Implements IMTAPROD.sCostDep
        Get
            sCostDep = Me.mClass.sCostDep
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCostDep = Value
        End Set
    End Property
    Public Property sStockDep() As String Implements IMTAPROD.sStockDep
        Get
            sStockDep = Me.mClass.sStockDep
        End Get
        Set(ByVal Value As String)
            Me.mClass.sStockDep = Value
        End Set
    End Property
    Public Property sOrigin() As String Implements IMTAPROD.sOrigin
        Get
            sOrigin = Me.mClass.sOrigin
        End Get
        Set(ByVal Value As String)
            Me.mClass.sOrigin = Value
        End Set
    End Property
    Public Property sCommission() As String Implements IMTAPROD.sCommission
        Get
            sCommission = Me.mClass.sCommission
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCommission = Value
        End Set
    End Property
    Public Property sIsRCSLItem() As String Implements IMTAPROD.sIsRCSLItem
        Get
            sIsRCSLItem = Me.mClass.sIsRCSLItem
        End Get
        Set(ByVal Value As String)
            Me.mClass.sIsRCSLItem = Value
        End Set
    End Property
    ''' <summary>
    ''' Another Integer-held date, with no conversion in this wrapper.
    ''' </summary>
    Public Property dLstStTakeDate() As Integer Implements IMTAPROD.dLstStTakeDate
        Get
            dLstStTakeDate = Me.mClass.dLstStTakeDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dLstStTakeDate = Value
        End Set
    End Property
    Public Property sLstStTakeBy() As String Implements IMTAPROD.sLstStTakeBy
        Get
            sLstStTakeBy = Me.mClass.sLstStTakeBy
        End Get
        Set(ByVal Value As String)
            Me.mClass.sLstStTakeBy = Value
        End Set
    End Property
    Public Property sIncSSDReport() As String Implements IMTAPROD.sIncSSDReport
        Get
            sIncSSDReport = Me.mClass.sIncSSDReport
        End Get
        Set(ByVal Value As String)
            Me.mClass.sIncSSDReport = Value
        End Set
    End Property
    ''' <summary>
    ''' Year and Period are forwarded to mClass as given. Under Option Strict Off a plain Integer
    ''' converts to these enum types implicitly, and a value outside the enum's named members is
    ''' passed through unchecked.
    ''' </summary>
    Public Property sngQtyIn(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As Single Implements IMTAPROD.sngQtyIn
        Get
            sngQtyIn = Me.mClass.sngQtyIn(Year, Period)
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngQtyIn(Year, Period) = Value
        End Set
    End Property
    Public Property sngQtyOut(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As Single Implements IMTAPROD.sngQtyOut
        Get
            sngQtyOut = Me.mClass.sngQtyOut(Year, Period)
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngQtyOut(Year, Period) = Value
        End Set
    End Property
    Public Property sngQtySold(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As Single Implements IMTAPROD.sngQtySold
        Get
            sngQtySold = Me.mClass.sngQtySold(Year, Period)
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngQtySold(Year, Period) = Value
        End Set
    End Property
    ''' <summary>
    ''' Per-period money values marshal to COM as CURRENCY, with four decimal places.
    ''' </summary>
    Public Property cSales(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROD.cSales
        Get
            cSales = Me.mClass.cSales(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cSales(Year, Period) = Value
        End Set
    End Property
    Public Property cCost(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROD.cCost
        Get
            cCost = Me.mClass.cCost(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cCost(Year, Period) = Value
        End Set
    End Property
    Public Property cPurch(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROD.cPurch
        Get
            cPurch = Me.mClass.cPurch(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cPurch(Year, Period) = Value
        End Set
    End Property
    Public Property cValIn(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROD.cValIn
        Get
            cValIn = Me.mClass.cValIn(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cValIn(Year, Period) = Value
        End Set
    End Property
    Public Property cValOut(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROD.cValOut
        Get
            cValOut = Me.mClass.cValOut(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cValOut(Year, Period) = Value
        End Set
    End Property
    ''' <summary>
    ''' Year-to-date figures are stored fields with their own setters. Nothing in this wrapper sums
    ''' the per-period values into them, so code that updates a period must update these separately
    ''' if they are meant to match.
    ''' </summary>
    Public Property sngYTDQtyIn() As Single Implements IMTAPROD.sngYTDQtyIn
        Get
            sngYTDQtyIn = Me.mClass.sngYTDQtyIn
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngYTDQtyIn = Value
        End Set
    End Property
    Public Property sngYTDQtyOut() As Single Implements IMTAPROD.sngYTDQtyOut
        Get
            sngYTDQtyOut = Me.mClass.sngYTDQtyOut
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngYTDQtyOut = Value
        End Set
    End Property
    Public Property sngYTDQtySold() As Single Implements IMTAPROD.sngYTDQtySold
        Get
            sngYTDQtySold = Me.mClass.sngYTDQtySold
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngYTDQtySold = Value
        End Set
    End Property
    Public Property cYTDSales() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROD.cYTDSales
        Get
            cYTDSales = Me.mClass.cYTDSales
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cYTDSales = Value
        End Set
    End Property
    Public Property cYTDCost() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROD.cYTDCost
        Get
            cYTDCost = Me.mClass.cYTDCost
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cYTDCost = Value
        End Set
    End Property
    Public Property cYTDPurch() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROD.cYTDPurch
        Get
            cYTDPurch = Me.mClass.cYTDPurch
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cYTDPurch = Value
        End Set
    End Property
    Public Property cYTDValIn() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROD.cYTDValIn
        Get
            cYTDValIn = Me.mClass.cYTDValIn
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cYTDValIn = Value
        End Set
    End Property
    Public Property cYTDValOut() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROD.cYTDValOut
        Get
            cYTDValOut = Me.mClass.cYTDValOut
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cYTDValOut = Value
        End Set
    End Property
    Public Property sImagePath() As String Implements IMTAPROD.sImagePath
        Get
            sImagePath = Me.mClass.sImagePath
        End Get
        Set(ByVal Value As String)
            Me.mClass.sImagePath = Value
        End Set
    End Property
    Public Property sUNSPSCNumber() As String Implements IMTAPROD.sUNSPSCNumber
        Get
            sUNSPSCNumber = Me.mClass.sUNSPSCNumber
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUNSPSCNumber = Value
        End Set
    End Property
    Public Property lVarNoteId() As Integer Implements IMTAPROD.lVarNoteId
        Get
            lVarNoteId = Me.mClass.lVarNoteId
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lVarNoteId = Value
        End Set
    End Property
    ''' <summary>
    ''' The unique ID is settable like any other field. It is also the only search key taken as an
    ''' Integer (SearchByKey7 and SearchByUniqueID) rather than a String.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTAPROD.lUniqueID
        Get
            lUniqueID = Me.mClass.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lUniqueID = Value
        End Set
    End Property

    ''' <summary>
    ''' The file object is created here but not opened; Open is a separate call that takes the data
    ''' path.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTAPRODFile
        ' mClass is taken from mFile.ClassBuffer() rather than created directly. The Find methods
        ' and InsertFromSimilarTable repeat the same assignment after each database call.
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAPROD.RecordLengthIsValid
        ' Compares the length the file object reports with the length the record layout expects.
        ' For example, a file length of 1024 against a record length of 1020 returns False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAPROD.GetLastError
        ' The Boolean results of the other methods show only success or failure. This returns the
        ' status code kept by the file object for the last operation.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTAPROD Implements IMTAPROD.Clone
        ' New gives the clone its own MTAPRODFile and a buffer from that file, which CopyFrom then
        ' overwrites with this record's contents.
        Dim NewTable As New MTAPROD
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        ' The clone is returned through the IMTAPROD interface.
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAPROD.CRC
        ' Computed from the in-memory record in mClass, not the stored one, so it reflects
        ' property sets not yet written by Update.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAPROD.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAPROD.Count
        Get
            ' Passed straight from the file object; this wrapper keeps no count of its own.
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAPROD.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    ''' <summary>
    ''' Forwards to the file object and returns its result unchanged.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTAPROD.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAPROD.Open
        ' All four arguments go to the file object unchanged. FileName defaults to "", OpenMode to
        ' btrOpen.Normal and TrxID to eTrxIDs.eTrxNone.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAPROD.Close
        Close = Me.mFile.Close
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchByCategory both call mFile.SearchByKey0 and are interchangeable; each
    ''' of the nine SearchByKeyN methods here has such a named twin. Search methods return nothing
    ''' and do not reassign mClass; only the Find methods and InsertFromSimilarTable do that.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sCategory As String) Implements IMTAPROD.SearchByKey0
        Me.mFile.SearchByKey0(sCategory)
    End Sub
    Public Sub SearchByCategory(ByVal sCategory As String) Implements IMTAPROD.SearchByCategory
        Me.mFile.SearchByKey0(sCategory)
    End Sub
    ''' <summary>
    ''' Takes no arguments, so any key values it uses must already be held by mFile.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAPROD.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal sCode As String) Implements IMTAPROD.SearchByKey1
        Me.mFile.SearchByKey1(sCode)
    End Sub
    Public Sub SearchByCode(ByVal sCode As String) Implements IMTAPROD.SearchByCode
        Me.mFile.SearchByKey1(sCode)
    End Sub
    Public Sub PopulateKey1() Implements IMTAPROD.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    ''' <summary>
    ''' The two parts are passed in order: category first, then code. Swapping the arguments
    ''' searches for different values.
    ''' </summary>
    Public Sub SearchByKey2(ByVal sCategory As String, ByVal sCode As String) Implements IMTAPROD.SearchByKey2
        Me.mFile.SearchByKey2(sCategory, sCode)
    End Sub
    Public Sub SearchByCategoryCode(ByVal sCategory As String, ByVal sCode As String) Implements IMTAPROD.SearchByCategoryCode
        Me.mFile.SearchByKey2(sCategory, sCode)
    End Sub
    Public Sub PopulateKey2() Implements IMTAPROD.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub
    Public Sub SearchByKey3(ByVal sDesc As String) Implements IMTAPROD.SearchByKey3
        Me.mFile.SearchByKey3(sDesc)
    End Sub
    Public Sub SearchByDesc(ByVal sDesc As String) Implements IMTAPROD.SearchByDesc
        Me.mFile.SearchByKey3(sDesc)
    End Sub
    Public Sub PopulateKey3() Implements IMTAPROD.PopulateKey3
        Me.mFile.PopulateKey3()
    End Sub
    Public Sub SearchByKey4(ByVal sBinNo As String) Implements IMTAPROD.SearchByKey4
        Me.mFile.SearchByKey4(sBinNo)
    End Sub
    Public Sub SearchByBinNo(ByVal sBinNo As String) Implements IMTAPROD.SearchByBinNo
        Me.mFile.SearchByKey4(sBinNo)
    End Sub
    Public Sub PopulateKey4() Implements IMTAPROD.PopulateKey4
        Me.mFile.PopulateKey4()
    End Sub
    Public Sub SearchByKey5(ByVal sANACode As String) Implements IMTAPROD.SearchByKey5
        Me.mFile.SearchByKey5(sANACode)
    End Sub
    Public Sub SearchByANACode(ByVal sANACode As String) Implements IMTAPROD.SearchByANACode
        Me.mFile.SearchByKey5(sANACode)
    End Sub
    Public Sub PopulateKey5() Implements IMTAPROD.PopulateKey5
        Me.mFile.PopulateKey5()
    End Sub
    ''' <summary>
    ''' Type first, then code.
    ''' </summary>
    Public Sub SearchByKey6(ByVal sType As String, ByVal sCode As String) Implements IMTAPROD.SearchByKey6
        Me.mFile.SearchByKey6(sType, sCode)
    End Sub
    Public Sub SearchByTypeCode(ByVal sType As String, ByVal sCode As String) Implements IMTAPROD.SearchByTypeCode
        Me.mFile.SearchByKey6(sType, sCode)
    End Sub
    Public Sub PopulateKey6() Implements IMTAPROD.PopulateKey6
        Me.mFile.PopulateKey6()
    End Sub
    ''' <summary>
    ''' The only search that takes an Integer; every other key value here is a String.
    ''' </summary>
    Public Sub SearchByKey7(ByVal lUniqueID As Integer) Implements IMTAPROD.SearchByKey7
        Me.mFile.SearchByKey7(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTAPROD.SearchByUniqueID
        Me.mFile.SearchByKey7(lUniqueID)
    End Sub
    Public Sub PopulateKey7() Implements IMTAPROD.PopulateKey7
        Me.mFile.PopulateKey7()
    End Sub
    ''' <summary>
    ''' Supplier code first, then product code.
    ''' </summary>
    Public Sub SearchByKey8(ByVal sSuppCode As String, ByVal sCode As String) Implements IMTAPROD.SearchByKey8
        Me.mFile.SearchByKey8(sSuppCode, sCode)
    End Sub
    Public Sub SearchBySuppCodeCode(ByVal sSuppCode As String, ByVal sCode As String) Implements IMTAPROD.SearchBySuppCodeCode
        Me.mFile.SearchByKey8(sSuppCode, sCode)
    End Sub
    Public Sub PopulateKey8() Implements IMTAPROD.PopulateKey8
        Me.mFile.PopulateKey8()
    End Sub

    ''' <summary>
    ''' Each Find method returns the Boolean from mFile and then reassigns mClass, whether or not
    ''' the find succeeded. After a failed find, the properties show whatever buffer mFile then
    ''' holds. LockType defaults to btrLock.None.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROD.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        ' Reassigning is needed because the file's buffer can be replaced, as SetClassBuffer does
        ' in InsertFromSimilarTable. Without this step, mClass could still point at an older
        ' buffer object.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROD.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROD.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROD.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' FindExact, like the other Find methods, takes no key values itself; it works with whatever
    ''' state mFile holds from earlier calls.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROD.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROD.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROD.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROD.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' Update passes no record and does not reassign mClass. Property edits reach the write only
    ''' through mClass, which was last set from mFile.ClassBuffer() by New, a Find method or
    ''' InsertFromSimilarTable.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAPROD.Update
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAPROD.Insert
        ' A plain Insert goes through InsertFromSimilarTable with this same object, so it too
        ' clones the current record first.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAPROD) As Boolean Implements IMTAPROD.InsertFromSimilarTable
        ' A clone of the source table's record is handed to the file. The source table's mClass is
        ' therefore not shared with this file, even when Table is a different MTAPROD instance.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' Re-fetching makes this wrapper's properties refer to the buffer the file now holds,
        ' rather than to the record object used before the insert.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAPROD.Zap
        ' Forwards to the file object and does not refresh mClass afterwards.
        Zap = Me.mFile.Zap()
    End Function
End Class
