' Declares the contract for a record with identifiers, descriptive text, integer-typed dates,
' money totals, site details and two year-by-period amount grids. IMTAPROJ adds open and close,
' four keyed searches, eight positioned finds, updates and metadata to those fields, while
' IMTAPROJRecord exposes the fields and Clone alone. Every money member carries the MarshalAs
' Currency attribute. The search subs return nothing, and the find and update functions each
' report only a Boolean outcome.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Public Interface IMTAPROJ

#Region "Properties"

    '// Properties applying to a table
    Property lUniqueID() As Integer
    Property sCode() As String
    Property sName() As String
    Property sDescription() As String
    Property lStatusID() As Integer
    Property dStDate() As Integer
    Property dEdDate() As Integer
    Property sSLCode() As String
    Property sCustOrdRef() As String
    Property sAnalysis1() As String
    Property sAnalysis2() As String
    Property sAnalysis3() As String
    Property dLastBilled() As Integer
    ''' <summary>
    ''' MarshalAs Currency makes COM interop pass this Decimal as an OLE CURRENCY, a 64-bit integer
    ''' scaled by 10,000, so 1234.5678 crosses as 12345678. Values beyond roughly plus or minus 922
    ''' trillion cannot be carried in that form.
    ''' </summary>
    Property cBilledNet() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cBilledVAT() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cBilledTotal() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cPriceQuoted() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cProfitToDate() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cTotalBudget() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property dLastCost() As Integer
    Property cTotalCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sSiteName() As String
    Property sSitePostCode() As String
    Property sSiteCountry() As String
    Property sSiteContact() As String
    Property sSiteTelNo() As String
    Property sSiteFaxNo() As String
    Property sSiteEmail() As String

    '// Properties for member arrays etc.
    Property cChgAmt(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cRevAmt(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property lDefCostCodeID() As Integer
    Property lVarNoteId() As Integer
    Property sImagePath() As String
    Property sUnused() As String

#End Region

#Region "Functions"

    '// Functions
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPROJ
    Function CRC() As Integer

#End Region

#Region "Methods"

    '// Meta Data
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean

    '// Open/Close
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = (eTrxIDs.eTrxNone)) As Boolean
    Function Close() As Boolean

    '// Find/Search
    Sub SearchByKey0(ByVal lUniqueID As Integer)
    Sub SearchByUniqueID(ByVal lUniqueID As Integer)
    Sub PopulateKey0() '// for interface use by autoform
    Sub SearchByKey1(ByVal sCode As String)
    Sub SearchByCode(ByVal sCode As String)
    Sub PopulateKey1() '// for interface use by autoform
    Sub SearchByKey2(ByVal lStatusID As Integer)
    Sub SearchByStatusID(ByVal lStatusID As Integer)
    Sub PopulateKey2() '// for interface use by autoform
    Sub SearchByKey3(ByVal sSLCode As String)
    Sub SearchBySLCode(ByVal sSLCode As String)
    Sub PopulateKey3() '// for interface use by autoform

    ''' <summary>
    ''' All eight finds share an optional LockType that defaults to btrLock.None, so a call with no
    ''' argument asks for no lock. Each returns only a Boolean, never the record itself.
    ''' </summary>
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    '// Update
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' Requires the concrete MTAPROJ class, so code holding an IMTAPROJ reference must cast before
    ''' calling.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAPROJ) As Boolean
    Function Zap() As Boolean

#End Region

End Interface

''' <summary>
''' Mirrors every field of IMTAPROJ, including both amount grids, but omits all file, key and update
''' members.
''' </summary>
Public Interface IMTAPROJRecord

#Region "Properties"

    '// Properties applying to a table
    Property lUniqueID() As Integer
    Property sCode() As String
    Property sName() As String
    Property sDescription() As String
    Property lStatusID() As Integer
    Property dStDate() As Integer
    Property dEdDate() As Integer
    Property sSLCode() As String
    Property sCustOrdRef() As String
    Property sAnalysis1() As String
    Property sAnalysis2() As String
    Property sAnalysis3() As String
    Property dLastBilled() As Integer
    Property cBilledNet() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cBilledVAT() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cBilledTotal() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cPriceQuoted() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cProfitToDate() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cTotalBudget() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property dLastCost() As Integer
    Property cTotalCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sSiteName() As String
    Property sSitePostCode() As String
    Property sSiteCountry() As String
    Property sSiteContact() As String
    Property sSiteTelNo() As String
    Property sSiteFaxNo() As String
    Property sSiteEmail() As String

    '// Properties for member arrays etc.
    Property cChgAmt(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cRevAmt(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property lDefCostCodeID() As Integer
    Property lVarNoteId() As Integer
    Property sImagePath() As String
    Property sUnused() As String

#End Region

#Region "Functions"

    '// Functions
    Function Clone() As IMTAPROJRecord

#End Region

End Interface
