' Declares the contract for a table of records keyed on one string code, each carrying name,
' contact and coverage text fields. A caller opens the table on a data path and loads a key value.
' It moves through records with the Find methods, then reads or changes the current record through
' the properties and writes it back with Update or Insert. Properties indexed by year and period
' expose per-period money and percentage figures, beside year-to-date totals that take no index.
Imports System.Runtime.InteropServices

Public Interface IMTASLSP

    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' FileName, OpenMode and TrxID are optional, so a caller can open with only a path; the
    ''' defaults are an empty file name, btrOpen.Normal and eTrxIDs.eTrxNone.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' SearchByKey0 and SearchByCode take the same single code argument, so they offer two names
    ''' for the one key. PopulateKey0 takes no argument, so it can only work from values the object
    ''' already holds.
    ''' </summary>
    Sub SearchByKey0(ByVal sCode As String)
    Sub SearchByCode(ByVal sCode As String)
    Sub PopulateKey0()
    ''' <summary>
    ''' None of the Find methods takes a key value, so any key they compare against has to be set on
    ''' the object beforehand. Each accepts an optional btrLock that defaults to None.
    ''' </summary>
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' Takes the concrete MTASLSP class rather than this interface, which ties every implementer to
    ''' that class.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTASLSP) As Boolean


    Function Zap() As Boolean
    Property sCode() As String
    Property sName() As String
    Property sPostcode() As String
    Property sCountry() As String
    Property sTelephone() As String
    Property sMobile() As String
    Property sEmail() As String
    Property sAreaCov() As String
    Property sCountryCov() As String
    Property sCalcRate1SM() As String
    Property sCalcRate2SM() As String
    Property sReserved() As String
    Property sngCommRate1() As Single
    Property sngCommRate2() As Single
    ''' <summary>
    ''' These properties take both a year and a period. The MarshalAs Currency attribute makes
    ''' interop callers see the value as an OLE CURRENCY, a 64-bit integer scaled by 10,000, so only
    ''' four decimal places survive the crossing.
    ''' </summary>
    Property cQuota(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cSales(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCost(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cMargin(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cComm(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' The two percentage properties are Single, not Currency, so they carry no fixed four-place
    ''' scaling.
    ''' </summary>
    Property sngCommPercSales(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As Single
    Property sngCommPercMargin(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As Single
    Property cYTDQuota() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cYTDSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cYTDCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cYTDComm() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    ''' <summary>
    ''' Clone returns the interface type, so a copy can be used without naming the implementing
    ''' class.
    ''' </summary>
    Function Clone() As IMTASLSP
    Function CRC() As Integer

End Interface
