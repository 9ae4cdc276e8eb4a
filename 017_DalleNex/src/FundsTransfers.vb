' Declares record and table contracts for two tables, MTAFIXED and MTAFILE. Each Record interface
' holds the field properties and a Clone that returns itself. Each table interface repeats those
' fields and adds Open, Close, key selection, eight Find variants, Insert, Update, ReIndex and
' Zap. Every MTAFIXED key has one part. Two of MTAFILE's three keys share the leading sKey and
' sCode parts. The d-prefixed dates are Integers, while MTAFILE's dtDateTime is a Double.
Imports System
Imports System.Runtime.InteropServices
#Region "MTAFIXED"
''' <summary>
''' This is the field-only MTAFIXED row, whose Clone returns this same record contract rather than
''' the table contract.
''' </summary>
Public Interface IMTAFIXEDRecord
    Property lUniqueID() As Integer
    Property sCode() As String
    Property sName() As String
    Property sDescription() As String
    Property lAssetCategory() As Integer
    Property dDateAcquired() As Integer
    Property dDateDisposed() As Integer
    Property dDateNextDeprec() As Integer
    Property dDateWarrantyExp() As Integer
    Property dDateInsuranceRenewal() As Integer
    Property sWarrantyStatus() As String
    ''' <summary>
    ''' Like the other c-prefixed fields, cCostPrice crosses COM as an eight-byte Currency scaled by
    ''' 10,000, so 1500.25 travels as 15002500.
    ''' </summary>
    Property cCostPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sSupplierCode() As String
    Property lPurchaseBatch() As Integer
    Property cEstDisposalValue() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cActualDisposalValue() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cProfitOnDisposal() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cLifetimeCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cBookValue() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property lNLProvisionAcct() As Integer
    Property lNLExpenseAcct() As Integer
    Property sNLProvisionDept() As String
    Property lDeprecMethod() As Integer
    Property lParamDefaultID() As Integer
    Property lAssetLifetime() As Integer
    ''' <summary>
    ''' sngDepreciationRate is a Single with about seven significant digits. A rate computed in
    ''' Decimal or Double keeps only that much precision once stored here.
    ''' </summary>
    Property sngDepreciationRate() As Single
    Property lLocationID() As Integer
    Property lDeptID() As Integer
    Property lUserId() As Integer
    Property sInsurerCode() As String
    Property sPolicyNumber() As String
    Property sAssetNumber() As String
    Property sCustomField1() As String
    Property sCustomField2() As String
    Property sCustomField3() As String
    Property sDisposalCustCode() As String
    Property lDisposalBatch() As Integer
    Property sImagePath() As String
    Property lCurrentDeprecPoint() As Integer
    Property lDepreciationIntervalID() As Integer
    Property sNLExpenseDept() As String
    Property lNLCostAcct() As Integer
    Property sNLCostDept() As String
    Property lDisposalMethod() As Integer
    Property lOriginalAssetID() As Integer
    Property cInitialBookValue() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property lInitialDepreciationPoint() As Integer
    ''' <summary>
    ''' The record Clone returns IMTAFIXEDRecord, so its copy cannot be searched or written through
    ''' this contract.
    ''' </summary>
    Function Clone() As IMTAFIXEDRecord
End Interface

''' <summary>
''' This table contract holds the fields plus operations on one object, so a search call and the
''' following Find act on the same instance whose fields are then read.
''' </summary>
Public Interface IMTAFIXED
    Property lUniqueID() As Integer
    Property sCode() As String
    Property sName() As String
    Property sDescription() As String
    Property lAssetCategory() As Integer
    Property dDateAcquired() As Integer
    Property dDateDisposed() As Integer
    Property dDateNextDeprec() As Integer
    Property dDateWarrantyExp() As Integer
    Property dDateInsuranceRenewal() As Integer
    Property sWarrantyStatus() As String
    Property cCostPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sSupplierCode() As String
    Property lPurchaseBatch() As Integer
    Property cEstDisposalValue() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cActualDisposalValue() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cProfitOnDisposal() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cLifetimeCost() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cBookValue() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property lNLProvisionAcct() As Integer
    Property lNLExpenseAcct() As Integer
    Property sNLProvisionDept() As String
    Property lDeprecMethod() As Integer
    Property lParamDefaultID() As Integer
    Property lAssetLifetime() As Integer
    Property sngDepreciationRate() As Single
    Property lLocationID() As Integer
    Property lDeptID() As Integer
    Property lUserId() As Integer
    Property sInsurerCode() As String
    Property sPolicyNumber() As String
    Property sAssetNumber() As String
    Property sCustomField1() As String
    Property sCustomField2() As String
    Property sCustomField3() As String
    Property sDisposalCustCode() As String
    Property lDisposalBatch() As Integer
    Property sImagePath() As String
    Property lCurrentDeprecPoint() As Integer
    Property lDepreciationIntervalID() As Integer
    Property sNLExpenseDept() As String
    Property lNLCostAcct() As Integer
    Property sNLCostDept() As String
    Property lDisposalMethod() As Integer
    Property lOriginalAssetID() As Integer
    Property cInitialBookValue() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property lInitialDepreciationPoint() As Integer
    'functions
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAFIXED
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' Keys 0 to 4 are lUniqueID, sCode, lAssetCategory, dDateNextDeprec and sAssetNumber. Each is
    ''' a single field, so each SearchByKeyN and its named twin take exactly one argument of that
    ''' field's type.
    ''' </summary>
    Sub SearchByKey0(ByVal lUniqueID As Integer)
    Sub SearchByUniqueID(ByVal lUniqueID As Integer)
    Sub PopulateKey0()
    Sub SearchByKey1(ByVal sCode As String)
    Sub SearchByCode(ByVal sCode As String)
    Sub PopulateKey1()
    Sub SearchByKey2(ByVal lAssetCategory As Integer)
    Sub SearchByAssetCategory(ByVal lAssetCategory As Integer)
    Sub PopulateKey2()
    ''' <summary>
    ''' dDateNextDeprec is passed as an Integer, the same type as the date fields, so the caller
    ''' must supply it in the Integer form the records hold.
    ''' </summary>
    Sub SearchByKey3(ByVal dDateNextDeprec As Integer)
    Sub SearchByDateNextDeprec(ByVal dDateNextDeprec As Integer)
    Sub PopulateKey3()
    Sub SearchByKey4(ByVal sAssetNumber As String)
    Sub SearchByAssetNumber(ByVal sAssetNumber As String)
    Sub PopulateKey4()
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
    ''' The copy source is the concrete MTAFIXED class, not IMTAFIXED.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAFIXED) As Boolean
    Function Zap() As Boolean

End Interface
#End Region
#Region "MTAFILE"
''' <summary>
''' In the MTAFILE row, sKey, sCode and sDesc are the three string parts of key 0. dtDateTime is a
''' Double, unlike the Integer dates of MTAFIXED.
''' </summary>
Public Interface IMTAFILERecord
    Property lUniqueID() As Integer
    Property sKey() As String
    Property sCode() As String
    Property sDesc() As String
    Property sLFName() As String
    Property sSFName() As String
    Property sUser() As String
    Property dtDateTime() As Double
    Property sUnused() As String
    Function Clone() As IMTAFILERecord
End Interface

Public Interface IMTAFILE
    Property lUniqueID() As Integer
    Property sKey() As String
    Property sCode() As String
    Property sDesc() As String
    Property sLFName() As String
    Property sSFName() As String
    Property sUser() As String
    Property dtDateTime() As Double
    Property sUnused() As String
    'functions
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAFILE
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' Key 0 and key 2 both begin with sKey then sCode. Key 0 ends with sDesc and key 2 ends with
    ''' dtDateTime.
    ''' </summary>
    Sub SearchByKey0(ByVal sKey As String, ByVal sCode As String, ByVal sDesc As String)
    Sub SearchByKeyCodeDesc(ByVal sKey As String, ByVal sCode As String, ByVal sDesc As String)
    Sub PopulateKey0()
    ''' <summary>
    ''' Key 1 is lUniqueID alone, the same single-Integer form as key 0 in MTAFIXED.
    ''' </summary>
    Sub SearchByKey1(ByVal lUniqueID As Integer)
    Sub SearchByUniqueID(ByVal lUniqueID As Integer)
    Sub PopulateKey1()
    ''' <summary>
    ''' dtDateTime is passed as a Double, and Doubles built by different arithmetic can differ in
    ''' their last bits; for example, 0.1 + 0.2 is not exactly 0.3.
    ''' </summary>
    Sub SearchByKey2(ByVal sKey As String, ByVal sCode As String, ByVal dtDateTime As Double)
    ''' <summary>
    ''' SearchByKeyCodetDateTime, named as it stands, is key 2's named twin with the same three
    ''' parameters in the same order.
    ''' </summary>
    Sub SearchByKeyCodetDateTime(ByVal sKey As String, ByVal sCode As String, ByVal dtDateTime As Double)
    Sub PopulateKey2()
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
    ''' The copy source is the concrete MTAFILE class, not IMTAFILE.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAFILE) As Boolean
    Function Zap() As Boolean
End Interface
#End Region
