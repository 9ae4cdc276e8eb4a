Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

#Region "MTASLSP class for preserving existing applications"

''' <summary>
''' Same two-part wrapper as the sales-line class. obTrx handles the file and the single code key,
''' and obDranovan is the current record behind every property.
''' </summary>
Public Class MTASLSP
    Implements IMTASLSP

    ''' <summary>
    ''' The only file-access object for this instance. It is assigned only in New, so Open, Close,
    ''' every find, Update, Insert and Zap all act on the same obTrx.
    ''' </summary>
    Private obTrx As cDBMTASLSP
    ''' <summary>
    ''' Friend lets other code in the same assembly reach the record held here. It is not fixed for
    ''' the instance's life: the finds and inserts replace it with a new object, so a reference kept
    ''' from before one of those calls no longer matches what the properties read.
    ''' </summary>
    Friend obDranovan As cDataLSP

#Region " Construction / Destruction "
    ''' <summary>
    ''' The two assignments must stay in this order, because the first record comes from
    ''' obTrx.mCreateDranovanRecord. The new instance has no file open until Open is called.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Any failure creating obTrx or the first record is rethrown, so no instance exists
        ' without both.
        Try
            obTrx = New cDBMTASLSP
            obDranovan = obTrx.mCreateDranovanRecord
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region " Properties "
    ''' <summary>
    ''' Setting sCode changes only the record held in obDranovan. The key 0 searches below take
    ''' their code as an argument and do not read this property.
    ''' </summary>
    Public Property sCode() As String Implements IMTASLSP.sCode
        Get
            Return obDranovan.sCode
        End Get
        Set(ByVal Value As String)
            obDranovan.sCode = Value
        End Set
    End Property
    Public Property sName() As String Implements IMTASLSP.sName
        Get
            Return obDranovan.sName
        End Get
        Set(ByVal Value As String)
            obDranovan.sName = Value
        End Set
    End Property
    ''' <summary>
    ''' sAddr has no Implements clause, so it is reachable only through MTASLSP, not through
    ''' IMTASLSP. The index x goes to obDranovan unchecked here.
    ''' </summary>
    Public Property sAddr(ByVal x As Integer) As String
        Get
            Return obDranovan.sAddr(x)
        End Get
        Set(ByVal Value As String)
            obDranovan.sAddr(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' Like the other plain properties, this reads and writes obDranovan directly. A value set here
    ''' is lost when the next find or insert replaces obDranovan, even if that call returns False.
    ''' </summary>
    Public Property sPostcode() As String Implements IMTASLSP.sPostcode
        Get
            Return obDranovan.sPostcode
        End Get
        Set(ByVal Value As String)
            obDranovan.sPostcode = Value
        End Set
    End Property
    Public Property sCountry() As String Implements IMTASLSP.sCountry
        Get
            Return obDranovan.sCountry
        End Get
        Set(ByVal Value As String)
            obDranovan.sCountry = Value
        End Set
    End Property
    Public Property sTelephone() As String Implements IMTASLSP.sTelephone
        Get
            Return obDranovan.sTelephone
        End Get
        Set(ByVal Value As String)
            obDranovan.sTelephone = Value
        End Set
    End Property
    Public Property sMobile() As String Implements IMTASLSP.sMobile
        Get
            Return obDranovan.sMobile
        End Get
        Set(ByVal Value As String)
            obDranovan.sMobile = Value
        End Set
    End Property
    Public Property sEmail() As String Implements IMTASLSP.sEmail
        Get
            Return obDranovan.sEmail
        End Get
        Set(ByVal Value As String)
            obDranovan.sEmail = Value
        End Set
    End Property
    Public Property sAreaCov() As String Implements IMTASLSP.sAreaCov
        Get
            Return obDranovan.sAreaCov
        End Get
        Set(ByVal Value As String)
            obDranovan.sAreaCov = Value
        End Set
    End Property
    Public Property sCountryCov() As String Implements IMTASLSP.sCountryCov
        Get
            Return obDranovan.sCountryCov
        End Get
        Set(ByVal Value As String)
            obDranovan.sCountryCov = Value
        End Set
    End Property
    Public Property sCalcRate1SM() As String Implements IMTASLSP.sCalcRate1SM
        Get
            Return obDranovan.sCalcRate1SM
        End Get
        Set(ByVal Value As String)
            obDranovan.sCalcRate1SM = Value
        End Set
    End Property
    Public Property sCalcRate2SM() As String Implements IMTASLSP.sCalcRate2SM
        Get
            Return obDranovan.sCalcRate2SM
        End Get
        Set(ByVal Value As String)
            obDranovan.sCalcRate2SM = Value
        End Set
    End Property
    Public Property sReserved() As String Implements IMTASLSP.sReserved
        Get
            Return obDranovan.sReserved
        End Get
        Set(ByVal Value As String)
            obDranovan.sReserved = Value
        End Set
    End Property
    ''' <summary>
    ''' Both commission rates are single values per record, unlike the per-period commission figures
    ''' further down, which take a year and a period.
    ''' </summary>
    Public Property sngCommRate1() As Single Implements IMTASLSP.sngCommRate1
        Get
            Return obDranovan.sngCommRate1
        End Get
        Set(ByVal Value As Single)
            obDranovan.sngCommRate1 = Value
        End Set
    End Property
    Public Property sngCommRate2() As Single Implements IMTASLSP.sngCommRate2
        Get
            Return obDranovan.sngCommRate2
        End Get
        Set(ByVal Value As Single)
            obDranovan.sngCommRate2 = Value
        End Set
    End Property
    ''' <summary>
    ''' The year and period indexes go to obDranovan unchanged, so range handling for them lies there.
    ''' The Currency marshalling limits four decimal places and about 922 trillion either way. This
    ''' holds for every year-and-period property below.
    ''' </summary>
    Public Property cQuota(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLSP.cQuota
        Get
            Return obDranovan.cQuota(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            obDranovan.cQuota(Year, Period) = Value
        End Set
    End Property
    ''' <summary>
    ''' The year and period values go to obDranovan as they are; nothing here converts or checks
    ''' them.
    ''' </summary>
    Public Property cSales(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLSP.cSales
        Get
            Return obDranovan.cSales(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            obDranovan.cSales(Year, Period) = Value
        End Set
    End Property
    Public Property cCost(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLSP.cCost
        Get
            Return obDranovan.cCost(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            obDranovan.cCost(Year, Period) = Value
        End Set
    End Property
    Public Property cMargin(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLSP.cMargin
        Get
            Return obDranovan.cMargin(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            obDranovan.cMargin(Year, Period) = Value
        End Set
    End Property
    Public Property cComm(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLSP.cComm
        Get
            Return obDranovan.cComm(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            obDranovan.cComm(Year, Period) = Value
        End Set
    End Property
    ''' <summary>
    ''' Single percentages keep about seven significant digits and are not exact decimals.
    ''' </summary>
    Public Property sngCommPercSales(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As Single Implements IMTASLSP.sngCommPercSales
        Get
            Return obDranovan.sngCommPercSales(Year, Period)
        End Get
        Set(ByVal Value As Single)
            obDranovan.sngCommPercSales(Year, Period) = Value
        End Set
    End Property
    Public Property sngCommPercMargin(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As Single Implements IMTASLSP.sngCommPercMargin
        Get
            Return obDranovan.sngCommPercMargin(Year, Period)
        End Get
        Set(ByVal Value As Single)
            obDranovan.sngCommPercMargin(Year, Period) = Value
        End Set
    End Property
    ''' <summary>
    ''' Year-to-date totals are stored fields set independently; nothing here derives them from the
    ''' period values.
    ''' </summary>
    Public Property cYTDQuota() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLSP.cYTDQuota
        Get
            Return obDranovan.cYTDQuota
        End Get
        Set(ByVal Value As Decimal)
            obDranovan.cYTDQuota = Value
        End Set
    End Property
    Public Property cYTDSales() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLSP.cYTDSales
        Get
            Return obDranovan.cYTDSales
        End Get
        Set(ByVal Value As Decimal)
            obDranovan.cYTDSales = Value
        End Set
    End Property
    Public Property cYTDCost() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLSP.cYTDCost
        Get
            Return obDranovan.cYTDCost
        End Get
        Set(ByVal Value As Decimal)
            obDranovan.cYTDCost = Value
        End Set
    End Property
    Public Property cYTDComm() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASLSP.cYTDComm
        Get
            Return obDranovan.cYTDComm
        End Get
        Set(ByVal Value As Decimal)
            obDranovan.cYTDComm = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The file side is the same obTrx.Length that the Length property returns. The record side
    ''' follows obDranovan, which changes after each find and insert.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTASLSP.RecordLengthIsValid
        ' False means the file's record length and the buffer's layout length disagree.
        Return (obTrx.Length = obDranovan.RecordLength)
    End Function
    ''' <summary>
    ''' The finds, Update, Insert and Zap return only a Boolean. This code from obTrx is where a
    ''' caller can look for more about a False result.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTASLSP.GetLastError
        Return obTrx.GetLastError()
    End Function

    ''' <summary>
    ''' The return type is IMTASLSP, so a caller needs a cast back to MTASLSP to reach sAddr or to
    ''' pass the copy to InsertFromSimilarTable.
    ''' </summary>
    Public Function Clone() As IMTASLSP Implements IMTASLSP.Clone
        ' The copy gets its own new obTrx, and Open has not been called on it. Only field values
        ' come across.
        Dim Table As New MTASLSP
        ' The values are copied into the copy's own first record, made by its constructor. The
        ' copy's properties show them until a find or insert on the copy replaces that record.
        Table.obDranovan.moBTIFields.CopyFrom(obDranovan.moBTIFields)
        Return Table
    End Function

    Public Function CRC() As Integer Implements IMTASLSP.CRC
        ' Computed from obDranovan, so it follows the current buffer, which a find or insert replaces.
        Return obDranovan.gCRC()
    End Function

#Region " Database Methods "

    ''' <summary>
    ''' TableName, Count and Length read only obTrx. They do not change when obDranovan is replaced.
    ''' </summary>
    Public ReadOnly Property TableName() As String Implements IMTASLSP.TableName
        Get
            Return obTrx.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTASLSP.Count
        Get
            Return obTrx.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTASLSP.Length
        Get
            Return obTrx.Length
        End Get
    End Property

    ''' <summary>
    ''' Unlike the finds, ReIndex leaves obDranovan as it is.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTASLSP.ReIndex
        Return obTrx.ReIndex()
    End Function

    ''' <summary>
    ''' All four arguments go to obTrx.Open unchanged. The defaults are an empty FileName,
    ''' btrOpen.Normal and eTrxIDs.eTrxNone. obDranovan is not rebuilt here, so the properties still
    ''' show the record made in New until the first find.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTASLSP.Open
        Return obTrx.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    ''' <summary>
    ''' obDranovan is not reset, so the last record's values stay readable through the properties
    ''' after the file is closed.
    ''' </summary>
    Public Function Close() As Boolean Implements IMTASLSP.Close
        Return obTrx.Close()
    End Function

#Region " Key 0  - sCode "
    ''' <summary>
    ''' This returns nothing and does not rebuild obDranovan, so the properties keep showing the
    ''' previous record until a find rebuilds it from obTrx.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sCode As String) Implements IMTASLSP.SearchByKey0
        obTrx.SearchByKey0(sCode)
    End Sub
    ''' <summary>
    ''' Alias of SearchByKey0. Both must keep calling the same obTrx method.
    ''' </summary>
    Public Sub SearchByCode(ByVal sCode As String) Implements IMTASLSP.SearchByCode
        ' Changing this call alone would make the two search names behave differently.
        obTrx.SearchByKey0(sCode)
    End Sub
    ''' <summary>
    ''' Like the searches, this leaves obDranovan untouched.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTASLSP.PopulateKey0
        obTrx.PopulateKey0()
    End Sub
#End Region

#Region " Record Navigation "

    ''' <summary>
    ''' The result from obTrx is stored in the function name before obDranovan is rebuilt, so the
    ''' caller gets obTrx's answer even though the rebuild runs afterwards. LockType defaults to
    ''' btrLock.None and is passed on unchanged.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLSP.FindLessOrEqual
        FindLessOrEqual = obTrx.FindLessOrEqual(LockType)
        ' obDranovan is replaced after every find, successful or not. Unsaved field edits are lost, and
        ' the properties show what obTrx now holds.
        Me.obDranovan = obTrx.mCreateDranovanRecord
    End Function

    ''' <summary>
    ''' Same pattern as FindLessOrEqual: the result is taken first, then obDranovan is replaced
    ''' whether or not the find succeeded.
    ''' </summary>
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLSP.FindLessThan
        FindLessThan = obTrx.FindLessThan(LockType)
        Me.obDranovan = obTrx.mCreateDranovanRecord
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLSP.FindLast
        FindLast = obTrx.FindLast(LockType)
        Me.obDranovan = obTrx.mCreateDranovanRecord
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLSP.FindPrevious
        FindPrevious = obTrx.FindPrevious(LockType)
        Me.obDranovan = obTrx.mCreateDranovanRecord
    End Function

    ''' <summary>
    ''' Same pattern as FindLessOrEqual: the result is taken first, then the buffer is replaced.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLSP.FindExact
        FindExact = obTrx.FindExact(LockType)
        Me.obDranovan = obTrx.mCreateDranovanRecord
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLSP.FindNext
        FindNext = obTrx.FindNext(LockType)
        Me.obDranovan = obTrx.mCreateDranovanRecord
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLSP.FindFirst
        FindFirst = obTrx.FindFirst(LockType)
        Me.obDranovan = obTrx.mCreateDranovanRecord
    End Function

    ''' <summary>
    ''' Same pattern as FindLessOrEqual: the result is taken first, then the buffer is replaced.
    ''' </summary>
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLSP.FindNearest
        FindNearest = obTrx.FindNearest(LockType)
        Me.obDranovan = obTrx.mCreateDranovanRecord
    End Function

#End Region

#Region " Update Methods "
    ''' <summary>
    ''' Unlike Insert, Update hands obTrx no record and does not rebuild obDranovan afterwards. The
    ''' properties keep the object they had before the call.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTASLSP.Update
        Return obTrx.Update()
    End Function

    ''' <summary>
    ''' Passing Me sends this instance's own record through InsertFromSimilarTable. Afterwards
    ''' obDranovan is a new object, so a record reference taken before the call is no longer this
    ''' instance's.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTASLSP.Insert
        Return InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' The parameter is typed MTASLSP, not IMTASLSP, because the method reads Table.obDranovan,
    ''' which the interface does not expose.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTASLSP) As Boolean Implements IMTASLSP.InsertFromSimilarTable
        ' Table's record goes in through its Clone. Table may be this instance, as Insert passes,
        ' or another MTASLSP.
        Call obTrx.mbSetRecord(Table.obDranovan.Clone)
        ' This Boolean is what the caller receives. The rebuild on the next line does not change
        ' it.
        InsertFromSimilarTable = obTrx.Insert()
        ' Rebuilt from obTrx even when the insert fails, so later property reads reflect obTrx.
        obDranovan = obTrx.mCreateDranovanRecord
    End Function

    ''' <summary>
    ''' obDranovan is left as it is, so the properties keep the last record's values after the call.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTASLSP.Zap
        Return obTrx.Zap()
    End Function

#End Region

#End Region


End Class
#End Region
