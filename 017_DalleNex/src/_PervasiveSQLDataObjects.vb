Option Explicit On
Imports System.Runtime.InteropServices

#Region " MTAEPMT "

'*************************************************************************************************************
'                      MTAEPMT (Electronic Payments) Table
'*************************************************************************************************************
Public Interface IMTAEPMT

'		1 DateTime dPmtDate
'		2 Integer lNLAcct
'		3 String sNLDept 1,3
'		4 String sStatus 1,1
'		5 Money cAmt
'		6 String sCode 1,6
'		7 DateTime dSentOn
'		8 String sSentBy 1,6
'		9 String sOnHold 1,1
'		10 DateTime dOnHoldOn
'		11 DateTime dCreatedOn
'		12 String sOnHoldBy 1,6
'		13 String sCreatedBy 1,6

    '   Standard Methods & Properties Available on all BTR objects
    Function RecordLengthIsValid() As Boolean
    ''' <summary>
    ''' Returns an Integer code for the last failed call. The Boolean methods and Search subs give
    ''' no detail themselves, so read this after a False result.
    ''' </summary>
    Function GetLastError() As Integer
    Function Clone() As IMTAEPMT
    Function CRC() As Integer

    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean

    '   BatchNumber
    Overloads Sub SearchByKey0(ByVal lBatch As Integer)
    ''' <summary>
    ''' The Search members are Subs, so they report neither a hit nor a miss. The Find functions
    ''' take no key arguments, so they work from the values set here or by PopulateKey. Use their
    ''' Boolean result and GetLastError to learn the outcome.
    ''' </summary>
    Overloads Sub SearchByBatch(ByVal lBatch As Integer)
    Sub PopulateKey0()
    '   Status, NLAcct, NLDept, PmtDate
    Overloads Sub SearchByKey1(ByVal sStatus As String, ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dPmtDate As Integer)
    ''' <summary>
    ''' Arguments go Status, NLAcct, NLDept, PmtDate, as in key 1. dPmtDate is an Integer even
    ''' though the layout lists it as DateTime, so pass it in the same Integer form the dPmtDate
    ''' property holds.
    ''' </summary>
    Overloads Sub SearchByStatusNLAcctNLDeptPmtDate(ByVal sStatus As String, ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dPmtDate As Integer)
    Sub PopulateKey1()
    '   Code
    Overloads Sub SearchByKey2(ByVal sCode As String)
    Overloads Sub SearchByCode(ByVal sCode As String)
    Sub PopulateKey2()
    '   NLAcct, NLDept
    Overloads Sub SearchByKey3(ByVal lNLAcct As Integer, ByVal sNLDept As String)
    Overloads Sub SearchByNLAcctNLDept(ByVal lNLAcct As Integer, ByVal sNLDept As String)
    Sub PopulateKey3()

    '   Move through the myRecordSet
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    ''' <summary>
    ''' Every Find defaults LockType to btrLock.None. Pass a lock explicitly when the record must be
    ''' held.
    ''' </summary>
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    '   Basic Functions
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' This takes the concrete MTAEPMT class, not IMTAEPMT. Another implementation of this
    ''' interface cannot be passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAEPMT) As Boolean
    Function Zap() As Boolean

    Property lBatch() As Integer
    ''' <summary>
    ''' Dates travel as Integer here, not as the DateTime the layout names. dSentOn, dOnHoldOn and
    ''' dCreatedOn follow the same rule, so convert consistently when comparing or keying.
    ''' </summary>
    Property dPmtDate() As Integer
    Property lNLAcct() As Integer
    ''' <summary>
    ''' The layout sizes this as 1,3. Keep values within three characters, as for the other NLDept
    ''' fields.
    ''' </summary>
    Property sNLDept() As String
    Property sStatus() As String
    ''' <summary>
    ''' This is marshalled as an OLE Currency, a 64-bit integer scaled by 10,000. Only four decimal
    ''' places survive, so 12.34 travels as 123400. The range ends near plus or minus 922 trillion.
    ''' </summary>
    Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sCode() As String
    Property dSentOn() As Integer
    Property sSentBy() As String
    Property sOnHold() As String
    Property dOnHoldOn() As Integer
    Property dCreatedOn() As Integer
    Property sOnHoldBy() As String
    Property sCreatedBy() As String



End Interface

'*************************************************************************************************************
'   MTAEPMT Record as Generic Data Object rather than Table Object
'*************************************************************************************************************
Public Interface IMTAEPMTRecord

    '		1 DateTime dPmtDate
    '		2 Integer lNLAcct
    '		3 String sNLDept 1,3
    '		4 String sStatus 1,1
    '		5 Money cAmt
    '		6 String sCode 1,6
    '		7 DateTime dSentOn
    '		8 String sSentBy 1,6
    '		9 String sOnHold 1,1
    '		10 DateTime dOnHoldOn
    '		11 DateTime dCreatedOn
    '		12 String sOnHoldBy 1,6
    '		13 String sCreatedBy 1,6
    Function Clone() As IMTAEPMTRecord

    ''' <summary>
    ''' This record interface has no Open, Find, Update or Insert, so it cannot read or write the
    ''' file on its own.
    ''' </summary>
    Property lBatch() As Integer
    Property dPmtDate() As Integer
    Property lNLAcct() As Integer
    Property sNLDept() As String
    Property sStatus() As String
    ''' <summary>
    ''' This is an OLE Currency like the table version, so only four decimal places cross.
    ''' </summary>
    Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sCode() As String
    Property dSentOn() As Integer
    Property sSentBy() As String
    Property sOnHold() As String
    Property dOnHoldOn() As Integer
    Property dCreatedOn() As Integer
    Property sOnHoldBy() As String
    Property sCreatedBy() As String

End Interface
#End Region

#Region " MTAFADEF "

'*************************************************************************************************************
'                      MTAFADEF (Fixed Assets Default Categories) Table
'*************************************************************************************************************
Public Interface IMTAFADEF

    '       1 Autoinc lUniqueID
    '       2 String sDescription 1,50 
    '       3 Integer lDeprecMethod
    '       4 Integer lAssetLifetime
    '       5 Real sngDeprecRate
    '       6 Integer lNLProvisionAcct
    '       7 Integer lNLExpenseAcct
    '       8 Integer lPostingIntervalID
    '       9 String sNLProvisionDept 1,3
    '       10 String sNLExpenseDept 1,3

    '   Standard Methods & Properties Available on all BTR objects
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAFADEF
    Function CRC() As Integer

    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean

    '   UniqueID
    Overloads Sub SearchByKey0(ByVal lUniqueID As Integer)
    Overloads Sub SearchByUniqueID(ByVal lUniqueID As Integer)
    Sub PopulateKey0()

    '   Move through the myRecordSet
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    '   Basic Functions
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' This takes the concrete MTAFADEF class, not IMTAFADEF. Another implementation of this
    ''' interface cannot be passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAFADEF) As Boolean
    Function Zap() As Boolean

    ''' <summary>
    ''' The layout gives this as Autoinc, and it is the only key, key 0.
    ''' </summary>
    Property lUniqueID() As Integer
    Property sDescription() As String
    Property lDeprecMethod() As Integer
    Property lAssetLifetime() As Integer
    ''' <summary>
    ''' Single holds only about seven significant digits. A rate such as 0.1 is stored
    ''' approximately, so compare rates within a tolerance, not for equality.
    ''' </summary>
    Property sngDeprecRate() As Single
    Property lNLProvisionAcct() As Integer
    Property lNLExpenseAcct() As Integer
    Property lPostingIntervalID() As Integer
    Property sNLProvisionDept() As String
    Property sNLExpenseDept() As String

End Interface

'*************************************************************************************************************
'   MTAFADEF Record as Generic Data Object rather than Table Object
'*************************************************************************************************************
Public Interface IMTAFADEFRecord

    '       1 Autoinc lUniqueID
    '       2 String sDescription 1,50 
    '       3 Integer lDeprecMethod
    '       4 Integer lAssetLifetime
    '       5 Real sngDeprecRate
    '       6 Integer lNLProvisionAcct
    '       7 Integer lNLExpenseAcct
    '       8 Integer lPostingIntervalID
    '       9 String sNLProvisionDept 1,3
    '       10 String sNLExpenseDept 1,3
    Function Clone() As IMTAFADEFRecord

    ''' <summary>
    ''' This record interface has no file access members. It carries values only.
    ''' </summary>
    Property lUniqueID() As Integer
    Property sDescription() As String
    Property lDeprecMethod() As Integer
    Property lAssetLifetime() As Integer
    Property sngDeprecRate() As Single
    Property lNLProvisionAcct() As Integer
    Property lNLExpenseAcct() As Integer
    Property lPostingIntervalID() As Integer
    Property sNLProvisionDept() As String
    Property sNLExpenseDept() As String

End Interface
#End Region

#Region " MTAFADSP "

'*************************************************************************************************************
'                      MTAFADSP (Fixed Assets) Table
'*************************************************************************************************************
Public Interface IMTAFADSP

    '           1 Autoinc lUniqueID
    '           2 String sCode 1,15
    '           3 String sName 1,50
    '           4 String sDescription 1,50 
    '           5 Integer lAssetCategory
    '           6 DateTime dDateAcquired
    '           7 DateTime dDateDisposed
    '           8 DateTime dDateNextDeprec
    '           9 DateTime dDateWarrantyExp
    '           10 DateTime dDateInsuranceRenewal
    '           11 String sWarrantyStatus 1,50
    '           12 Money cCostPrice
    '           13 String sSupplierCode 1,15
    '           14 Integer lPurchaseBatch
    '           15 Money cEstDisposalValue
    '           16 Money cActualDisposalValue
    '           17 Money cProfitOnDisposal
    '           18 Money cLifetimeCost
    '           19 Money cBookValue
    '           20 Integer lNLProvisionAcct
    '           21 Integer lNLExpenseAcct
    '           22 String sNLProvisionDept 1,3
    '           23 Integer lDeprecMethod
    '           24 Integer lParamDefaultID
    '           25 Integer lAssetLifetime
    '           26 Real sngDepreciationRate
    '           27 Integer lLocationID
    '           28 Integer lDeptID
    '           29 Integer lUserId
    '           30 String sInsurerCode 1,15
    '           31 String sPolicyNumber 1,50
    '           32 String sAssetNumber 1,50
    '           33 String sCustomField1 1,50
    '           34 String sCustomField2 1,50
    '           35 String sCustomField3 1,50
    '           36 String sDisposalCustCode 1,15
    '           37 Integer lDisposalBatch
    '           38 Multimedia sImagePath
    '           39 Integer lCurrentDeprecPoint
    '           40 Integer lDepreciationIntervalID
    '           41 String sNLExpenseDept 1,3
    '           42 Integer lNLCostAcct
    '           43 String sNLCostDept 1,3
    '           44 Integer lDisposalMethod
    '           45 Integer lOriginalAssetID
    '           46 Money cInitialBookValue
    '           47 Integer lInitialDepreciationPoint

    '   Standard Methods & Properties Available on all BTR objects
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAFADSP
    Function CRC() As Integer

    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean

    '   UniqueID
    Overloads Sub SearchByKey0(ByVal lUniqueID As Integer)
    Overloads Sub SearchByUniqueID(ByVal lUniqueID As Integer)
    Sub PopulateKey0()
    '   Code
    Overloads Sub SearchByKey1(ByVal sCode As String)
    Overloads Sub SearchByCode(ByVal sCode As String)
    Sub PopulateKey1()
    '   AssetCategory
    Overloads Sub SearchByKey2(ByVal lAssetCategory As Integer)
    Overloads Sub SearchByAssetCategory(ByVal lAssetCategory As Integer)
    Sub PopulateKey2()
    '   DateNextDeprec
    Overloads Sub SearchByKey3(ByVal dDateNextDeprec As Integer)
    ''' <summary>
    ''' The date is passed as an Integer, matching the dDateNextDeprec property. Range browsing on
    ''' key 3 follows that Integer order.
    ''' </summary>
    Overloads Sub SearchByDateNextDeprec(ByVal dDateNextDeprec As Integer)
    Sub PopulateKey3()
    '   AssetNumber
    Overloads Sub SearchByKey4(ByVal sAssetNumber As String)
    Overloads Sub SearchByAssetNumber(ByVal sAssetNumber As String)
    Sub PopulateKey4()

    '   Move through the myRecordSet
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    '   Basic Functions
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' This takes the concrete MTAFADSP class, not IMTAFADSP. Another implementation of this
    ''' interface cannot be passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAFADSP) As Boolean
    Function Zap() As Boolean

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
    ''' The cost and disposal Money fields below are OLE Currency. Only four decimal places survive.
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
    ''' Single holds only about seven significant digits, so compare depreciation rates within a
    ''' tolerance.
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
    ''' <summary>
    ''' The layout lists this as Multimedia, but it is exposed as a String.
    ''' </summary>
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

End Interface

'*************************************************************************************************************
'   MTAFADSP Record as Generic Data Object rather than Table Object
'*************************************************************************************************************
Public Interface IMTAFADSPRecord

    '           1 Autoinc lUniqueID
    '           2 String sCode 1,15
    '           3 String sName 1,50
    '           4 String sDescription 1,50 
    '           5 Integer lAssetCategory
    '           6 DateTime dDateAcquired
    '           7 DateTime dDateDisposed
    '           8 DateTime dDateNextDeprec
    '           9 DateTime dDateWarrantyExp
    '           10 DateTime dDateInsuranceRenewal
    '           11 String sWarrantyStatus 1,50
    '           12 Money cCostPrice
    '           13 String sSupplierCode 1,15
    '           14 Integer lPurchaseBatch
    '           15 Money cEstDisposalValue
    '           16 Money cActualDisposalValue
    '           17 Money cProfitOnDisposal
    '           18 Money cLifetimeCost
    '           19 Money cBookValue
    '           20 Integer lNLProvisionAcct
    '           21 Integer lNLExpenseAcct
    '           22 String sNLProvisionDept 1,3
    '           23 Integer lDeprecMethod
    '           24 Integer lParamDefaultID
    '           25 Integer lAssetLifetime
    '           26 Real sngDepreciationRate
    '           27 Integer lLocationID
    '           28 Integer lDeptID
    '           29 Integer lUserId
    '           30 String sInsurerCode 1,15
    '           31 String sPolicyNumber 1,50
    '           32 String sAssetNumber 1,50
    '           33 String sCustomField1 1,50
    '           34 String sCustomField2 1,50
    '           35 String sCustomField3 1,50
    '           36 String sDisposalCustCode 1,15
    '           37 Integer lDisposalBatch
    '           38 Multimedia sImagePath
    '           39 Integer lCurrentDeprecPoint
    '           40 Integer lDepreciationIntervalID
    '           41 String sNLExpenseDept 1,3
    '           42 Integer lNLCostAcct
    '           43 String sNLCostDept 1,3
    '           44 Integer lDisposalMethod
    '           45 Integer lOriginalAssetID
    '           46 Money cInitialBookValue
    '           47 Integer lInitialDepreciationPoint
    Function Clone() As IMTAFADSPRecord

    ''' <summary>
    ''' This record interface has no file access members. It carries values only.
    ''' </summary>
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
    ''' <summary>
    ''' The layout lists this as Multimedia, but it is exposed as a String.
    ''' </summary>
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

End Interface
#End Region

#Region " MTAFART "

'*************************************************************************************************************
'                      MTAFART (Fixed Asset Reconciliation Journal Transactions) Table
'*************************************************************************************************************
Public Interface IMTAFART

    '           1 Autoinc lUniqueID
    '           2 Integer lAssetID
    '           3 String sJnlDesc 1,100
    '           4 Integer lBatch
    '           5 Money cJnlAmt
    '           6 DateTime dBatchDate
    '           7 Integer lJnlType

    '   Standard Methods & Properties Available on all BTR objects
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAFART
    Function CRC() As Integer

    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean

    '   UniqueID
    Overloads Sub SearchByKey0(ByVal lUniqueID As Integer)
    Overloads Sub SearchByUniqueID(ByVal lUniqueID As Integer)
    Sub PopulateKey0()
    '   AssetID
    Overloads Sub SearchByKey1(ByVal lAssetID As Integer)
    ''' <summary>
    ''' Key 1 is on lAssetID alone.
    ''' </summary>
    Overloads Sub SearchByAssetID(ByVal lAssetID As Integer)
    Sub PopulateKey1()

    '   Move through the myRecordSet
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    '   Basic Functions
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' This takes the concrete MTAFART class, not IMTAFART. Another implementation of this
    ''' interface cannot be passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAFART) As Boolean
    Function Zap() As Boolean

    Property lUniqueID() As Integer
    Property lAssetID() As Integer
    Property sJnlDesc() As String
    Property lBatch() As Integer
    ''' <summary>
    ''' VB identifiers ignore case, so cJnlAMT and the layout's cJnlAmt are the same name. Changing
    ''' only the case renames nothing for VB callers.
    ''' </summary>
    Property cJnlAMT() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property dBatchDate() As Integer
    Property lJnlType() As Integer

End Interface

'*************************************************************************************************************
'   MTAFART Record as Generic Data Object rather than Table Object
'*************************************************************************************************************
Public Interface IMTAFARTRecord

    '           1 Autoinc lUniqueID
    '           2 Integer lAssetID
    '           3 String sJnlDesc 1,100
    '           4 Integer lBatch
    '           5 Money cJnlAmt
    '           6 DateTime dBatchDate
    '           7 Integer lJnlType
    Function Clone() As IMTAFARTRecord

    ''' <summary>
    ''' This record interface has no file access members. It carries values only.
    ''' </summary>
    Property lUniqueID() As Integer
    Property lAssetID() As Integer
    Property sJnlDesc() As String
    Property lBatch() As Integer
    ''' <summary>
    ''' This is the same member as cJnlAmt in the layout, because VB ignores case.
    ''' </summary>
    Property cJnlAMT() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property dBatchDate() As Integer
    Property lJnlType() As Integer

End Interface
#End Region

#Region " MTAFCAUD "

'*************************************************************************************************************
'                      MTAFCAUD (Currency Audit Log) Table
'*************************************************************************************************************
Public Interface IMTAFCAUD

    '   1 String sCode 1,3
    '			2 String sSource 1,1
    '			3 Real dblOldBaseRate
    '			4 Real dblNewBaseRate
    '			5 Real dblOldEuroRate
    '			6 Real dblNewEuroRate
    '			7 Decimal dtDateTimeChanged
    '			8 String sWho 1,10

    '   Standard Methods & Properties Available on all BTR objects
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAFCAUD
    Function CRC() As Integer

    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean

    '   CodetDateTimeChanged
    Overloads Sub SearchByKey0(ByVal sCode As String, ByVal dtDateTimeChanged As Double)
    ''' <summary>
    ''' dtDateTimeChanged is a Double here, though the layout lists it as Decimal. FindExact needs
    ''' the stored value bit for bit, so pass a value read back from a record, not one recomputed
    ''' from a date and time.
    ''' </summary>
    Overloads Sub SearchByCodetDateTimeChanged(ByVal sCode As String, ByVal dtDateTimeChanged As Double)
    Sub PopulateKey0()

    '   Move through the myRecordSet
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    '   Basic Functions
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' This takes the concrete MTAFCAUD class, not IMTAFCAUD. Another implementation of this
    ''' interface cannot be passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAFCAUD) As Boolean
    Function Zap() As Boolean

    Property sCode() As String
    Property sSource() As String
    ''' <summary>
    ''' The layout names these rates Real, but they are exposed as Double, with about fifteen
    ''' significant digits.
    ''' </summary>
    Property dblOldBaseRate() As Double
    Property dblNewBaseRate() As Double
    Property dblOldEuroRate() As Double
    Property dblNewEuroRate() As Double
    ''' <summary>
    ''' This is Decimal in the layout but Double here. It is also part of key 0, so exact matches
    ''' need the stored bits.
    ''' </summary>
    Property dtDateTimeChanged() As Double
    Property sWho() As String

End Interface

'*************************************************************************************************************
'   MTAFCAUD Record as Generic Data Object rather than Table Object
'*************************************************************************************************************
Public Interface IMTAFCAUDRecord

    '   1 String sCode 1,3
    '			2 String sSource 1,1
    '			3 Real dblOldBaseRate
    '			4 Real dblNewBaseRate
    '			5 Real dblOldEuroRate
    '			6 Real dblNewEuroRate
    '			7 Decimal dtDateTimeChanged
    '			8 String sWho 1,10
    Function Clone() As IMTAFCAUDRecord

    ''' <summary>
    ''' This record interface has no file access members. It carries values only.
    ''' </summary>
    Property sCode() As String
    Property sSource() As String
    Property dblOldBaseRate() As Double
    Property dblNewBaseRate() As Double
    Property dblOldEuroRate() As Double
    Property dblNewEuroRate() As Double
    ''' <summary>
    ''' This is a Double, so an exact match on it needs the value read back, not a recomputed one.
    ''' </summary>
    Property dtDateTimeChanged() As Double
    Property sWho() As String

End Interface
#End Region

#Region " MTAFCINF "

'*************************************************************************************************************
'                      MTAFCINF (Currency Info) Table
'*************************************************************************************************************
Public Interface IMTAFCINF

    '       1 String sKey 1,4
    '       2 String sBaseCurrency 1,3
    '       3 String sUseTriangulation 1,1
    '       4 String sBaseLocked 1,1
    '       5 String sSecCurrency 1,3
    '       6 String sPrintCurrencyName 1,24
    '       7 String sPrintCurrencyMessage 1,24
    '       8 String sUnused 1,5

    '   Standard Methods & Properties Available on all BTR objects
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAFCINF
    Function CRC() As Integer

    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean

    '   Key
    Overloads Sub SearchByKey0(ByVal sKey As String)
    ''' <summary>
    ''' SearchByKey here searches on the sKey field, which is key 0. It is not a generic method that
    ''' takes a key number like SearchByKey0.
    ''' </summary>
    Overloads Sub SearchByKey(ByVal sKey As String)
    Sub PopulateKey0()

    '   Move through the myRecordSet
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    '   Basic Functions
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' This takes the concrete MTAFCINF class, not IMTAFCINF. Another implementation of this
    ''' interface cannot be passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAFCINF) As Boolean
    Function Zap() As Boolean

    Property sKey() As String
    Property sBaseCurrency() As String
    Property sUseTriangulation() As String
    Property sBaseLocked() As String
    Property sSecCurrency() As String
    Property sPrintCurrencyName() As String
    Property sPrintCurrencyMessage() As String
    Property sUnused() As String

End Interface

'*************************************************************************************************************
'   MTAFCINF Record as Generic Data Object rather than Table Object
'*************************************************************************************************************
Public Interface IMTAFCINFRecord

    '       1 String sKey 1,4
    '       2 String sBaseCurrency 1,3
    '       3 String sUseTriangulation 1,1
    '       4 String sBaseLocked 1,1
    '       5 String sSecCurrency 1,3
    '       6 String sPrintCurrencyName 1,24
    '       7 String sPrintCurrencyMessage 1,24
    '       8 String sUnused 1,5
    Function Clone() As IMTAFCINFRecord

    ''' <summary>
    ''' This record interface has no file access members. It carries values only.
    ''' </summary>
    Property sKey() As String
    Property sBaseCurrency() As String
    Property sUseTriangulation() As String
    Property sBaseLocked() As String
    Property sSecCurrency() As String
    Property sPrintCurrencyName() As String
    Property sPrintCurrencyMessage() As String
    Property sUnused() As String

End Interface
#End Region

#Region " MTAFCNCY "

'*************************************************************************************************************
'                      MTAFCNCY (Exchange Rates) Table
'*************************************************************************************************************
Public Interface IMTAFCNCY

    '      1 String sCode 1,3
    '			2 String sName 1,24
    '			3 Real dblBase
    '			4 Real dblEuro
    '			5 String sDataSource 1,48
    '			6 String sWho 1,14
    '			7 Integer lTimesUsed
    '			8 DateTime dDateUpdated
    '			9 Time tTimeUpdated
    '			10 String sIsEZ 1,2
    '			11 String sTri 1,1
    '			12 String sECCode 1,3
    '			13 Short iDecPlaces
    '			14 String sUnit 1,24
    '			15 String sDivision 1,24
    '			16 String sSymbol 1,8
    '			17 String sReserved 1,19

    '   Standard Methods & Properties Available on all BTR objects
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAFCNCY
    Function CRC() As Integer

    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean

    '   Code
    Overloads Sub SearchByKey0(ByVal sCode As String)
    Overloads Sub SearchByCode(ByVal sCode As String)
    Sub PopulateKey0()
    '   IsEZCode
    Overloads Sub SearchByKey1(ByVal sIsEZ As String, ByVal sCode As String)
    ''' <summary>
    ''' Arguments go sIsEZ first, then sCode, as in key 1. Both are String, so swapping them still
    ''' compiles but searches for a different key value.
    ''' </summary>
    Overloads Sub SearchByIsEZCode(ByVal sIsEZ As String, ByVal sCode As String)
    Sub PopulateKey1()

    '   Move through the myRecordSet
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    '   Basic Functions
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' This takes the concrete MTAFCNCY class, not IMTAFCNCY. Another implementation of this
    ''' interface cannot be passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAFCNCY) As Boolean
    Function Zap() As Boolean

    Property sCode() As String
    Property sName() As String
    ''' <summary>
    ''' The layout names these Real, but they are exposed as Double, so compare rates within a
    ''' tolerance.
    ''' </summary>
    Property dblBase() As Double
    Property dblEuro() As Double
    Property sDataSource() As String
    Property sWho() As String
    Property lTimesUsed() As Integer
    ''' <summary>
    ''' The date and time are kept in two separate Integer fields, dDateUpdated and tTimeUpdated.
    ''' Read and write both together to keep them consistent.
    ''' </summary>
    Property dDateUpdated() As Integer
    Property tTimeUpdated() As Integer
    Property sIsEZ() As String
    Property sTri() As String
    Property sECCode() As String
    ''' <summary>
    ''' This is a 16-bit Short, so values outside plus or minus 32767 do not fit.
    ''' </summary>
    Property iDecPlaces() As Short
    Property sUnit() As String
    Property sDivision() As String
    Property sSymbol() As String
    Property sReserved() As String

End Interface

'*************************************************************************************************************
'   MTAFCNCY Record as Generic Data Object rather than Table Object
'*************************************************************************************************************
Public Interface IMTAFCNCYRecord

    '      1 String sCode 1,3
    '			2 String sName 1,24
    '			3 Real dblBase
    '			4 Real dblEuro
    '			5 String sDataSource 1,48
    '			6 String sWho 1,14
    '			7 Integer lTimesUsed
    '			8 DateTime dDateUpdated
    '			9 Time tTimeUpdated
    '			10 String sIsEZ 1,2
    '			11 String sTri 1,1
    '			12 String sECCode 1,3
    '			13 Short iDecPlaces
    '			14 String sUnit 1,24
    '			15 String sDivision 1,24
    '			16 String sSymbol 1,8
    '			17 String sReserved 1,19
    Function Clone() As IMTAFCNCYRecord

    ''' <summary>
    ''' This record interface has no file access members. It carries values only.
    ''' </summary>
    Property sCode() As String
    Property sName() As String
    Property dblBase() As Double
    Property dblEuro() As Double
    Property sDataSource() As String
    Property sWho() As String
    Property lTimesUsed() As Integer
    Property dDateUpdated() As Integer
    Property tTimeUpdated() As Integer
    Property sIsEZ() As String
    Property sTri() As String
    Property sECCode() As String
    Property iDecPlaces() As Short
    Property sUnit() As String
    Property sDivision() As String
    Property sSymbol() As String
    Property sReserved() As String

End Interface
#End Region

#Region " MTAFCTRN "

'*************************************************************************************************************
'                     FCTRN (Currency Translation Transaction) Table
'*************************************************************************************************************
Public Interface IMTAFCTRN

    '                  1 Integer lBatch
    '			2 DateTime dDate
    '			3 String sLedger 1,10
    '			4 String sCode 1,3
    '			5 String sSrcCode 1,8
    '			6 Real dblSrcRate
    '			7 Real dblEuroRate
    '			8 Money * 6 cEuroAmt
    '			9 String sTriangulated 1,1
    '			10 String sBaseCode 1,3
    '			11 Money * 6 cBaseAmt
    '			12 String sLocked 1,1
    '			13 String sNotes 1,200*

    '   Standard Methods & Properties Available on all BTR objects
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAFCTRN
    Function CRC() As Integer

    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean

    '   Batch
    Overloads Sub SearchByKey0(ByVal lBatch As Integer)
    Overloads Sub SearchByBatch(ByVal lBatch As Integer)
    Sub PopulateKey0()
    '   Date
    Overloads Sub SearchByKey1(ByVal dDate As Integer)
    ''' <summary>
    ''' The date is passed as an Integer, matching the dDate property.
    ''' </summary>
    Overloads Sub SearchByDate(ByVal dDate As Integer)
    Sub PopulateKey1()
    '   LedgerDate
    Overloads Sub SearchByKey2(ByVal sLedger As String, ByVal dDate As Integer)
    Overloads Sub SearchByLedgerDate(ByVal sLedger As String, ByVal dDate As Integer)
    Sub PopulateKey2()
    '   SrcCodeDateBatch
    Overloads Sub SearchByKey3(ByVal sSrcCode As String, ByVal dDate As Integer, ByVal lBatch As Integer)
    ''' <summary>
    ''' Arguments go sSrcCode, dDate, lBatch, as in key 3. dDate and lBatch are both Integer, so
    ''' swapping them still compiles but searches for a different key value.
    ''' </summary>
    Overloads Sub SearchBySrcCodeDateBatch(ByVal sSrcCode As String, ByVal dDate As Integer, ByVal lBatch As Integer)
    Sub PopulateKey3()

    '   Move through the myRecordSet
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    '   Basic Functions
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' This takes the concrete MTAFCTRN class, not IMTAFCTRN. Another implementation of this
    ''' interface cannot be passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAFCTRN) As Boolean
    Function Zap() As Boolean

    Property lBatch() As Integer
    ''' <summary>
    ''' This is an Integer here, though the layout lists it as DateTime. It forms part of keys 1, 2
    ''' and 3.
    ''' </summary>
    Property dDate() As Integer
    Property sLedger() As String
    Property sCode() As String
    Property sSrcCode() As String
    Property dblSrcRate() As Double
    Property dblEuroRate() As Double
    ''' <summary>
    ''' x selects one of the six amounts the layout gives as Money * 6. Keep x within those six
    ''' slots. Each slot crosses as an OLE Currency, like cAmt elsewhere.
    ''' </summary>
    Property cEuroAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sTriangulated() As String
    Property sBaseCode() As String
    ''' <summary>
    ''' x selects one of the six amounts the layout gives as Money * 6. Keep x within those six
    ''' slots.
    ''' </summary>
    Property cBaseAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sLocked() As String
    Property sNotes() As String

End Interface

'*************************************************************************************************************
'   MTAFCTRN Record as Generic Data Object rather than Table Object
'*************************************************************************************************************
Public Interface IMTAFCTRNRecord

    '                  1 Integer lBatch
    '			2 DateTime dDate
    '			3 String sLedger 1,10
    '			4 String sCode 1,3
    '			5 String sSrcCode 1,8
    '			6 Real dblSrcRate
    '			7 Real dblEuroRate
    '			8 Money * 6 cEuroAmt
    '			9 String sTriangulated 1,1
    '			10 String sBaseCode 1,3
    '			11 Money * 6 cBaseAmt
    '			12 String sLocked 1,1
    '			13 String sNotes 1,200*
    Function Clone() As IMTAFCTRNRecord

    ''' <summary>
    ''' This record interface has no file access members. It carries values only.
    ''' </summary>
    Property lBatch() As Integer
    Property dDate() As Integer
    Property sLedger() As String
    Property sCode() As String
    Property sSrcCode() As String
    Property dblSrcRate() As Double
    Property dblEuroRate() As Double
    ''' <summary>
    ''' x selects one of the six amounts the layout gives as Money * 6. Keep x within those six
    ''' slots.
    ''' </summary>
    Property cEuroAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sTriangulated() As String
    Property sBaseCode() As String
    ''' <summary>
    ''' x selects one of the six amounts the layout gives as Money * 6. Keep x within those six
    ''' slots.
    ''' </summary>
    Property cBaseAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sLocked() As String
    Property sNotes() As String

End Interface
#End Region
