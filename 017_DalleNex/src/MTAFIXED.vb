' Exposes one table record to callers through the IMTAFIXED interface. The record's columns
' include codes, names, dates held as integers, currency amounts, account numbers and custom text.
' Two objects do the work: a business object that performs every file operation, and a field
' object that holds the current record's column values. Each column property reads or writes the
' field object and nothing else. Open, close, key selection, navigation, update, insert and zap
' all go to the business object. Every Find and every insert replaces the field object with a new
' one from the business object, so read column values after the call that positions a record, and
' set them after any navigation and just before Insert.
Imports System.Runtime.InteropServices
Public Class MTAFIXED
    Implements IMTAFIXED

    'local variable declarations
    Dim mvarBusObj As DalleNex.clsMTAFIXED
    ''' <summary>
    ''' Declared Friend rather than private so that Clone and InsertFromSimilarTable can reach the
    ''' field object of another instance. It is reassigned after every Find and insert, so code
    ''' still holding an earlier reference sees that earlier object's values.
    ''' </summary>
    Friend mvarDBDataObject As DalleNex.DBMTAFIXED

#Region " Class Methods "
    ''' <summary>
    ''' Builds the business object first because the field object is obtained from it. An exception
    ''' from either step is rethrown to the caller, so a failed construction yields no instance.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Try
            mvarBusObj = New DalleNex.clsMTAFIXED
            ' Gives properties a field object to work on before any record has been read, so
            ' reading a property right after construction does not fail on Nothing.
            mvarDBDataObject = mvarBusObj.CreateFieldsCollection

        Catch mvarError As Exception
            Throw mvarError
        End Try
    End Sub
#End Region

#Region " Table Column Properties "
    ''' <summary>
    ''' Each property below reads from and writes to the current field object, with no validation or
    ''' caching in this class. A value set here stays visible only until a Find or an insert
    ''' replaces that object.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTAFIXED.lUniqueID
        Get
            lUniqueID = mvarDBDataObject.lUniqueID
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.lUniqueID = (Value)
        End Set
    End Property

    Public Property sCode() As String Implements IMTAFIXED.sCode
        Get
            sCode = mvarDBDataObject.sCode
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sCode = (Value)
        End Set
    End Property

    Public Property sName() As String Implements IMTAFIXED.sName
        Get
            sName = mvarDBDataObject.sName
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sName = (Value)
        End Set
    End Property

    Public Property sDescription() As String Implements IMTAFIXED.sDescription
        Get
            sDescription = mvarDBDataObject.sDescription
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sDescription = (Value)
        End Set
    End Property

    Public Property lAssetCategory() As Integer Implements IMTAFIXED.lAssetCategory
        Get
            lAssetCategory = mvarDBDataObject.lAssetCategory
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.lAssetCategory = (Value)
        End Set
    End Property

    ''' <summary>
    ''' Dates are held as Integer and passed through with no conversion, so callers must use
    ''' whatever integer form the field object expects. The same holds for every d-prefixed
    ''' property.
    ''' </summary>
    Public Property dDateAcquired() As Integer Implements IMTAFIXED.dDateAcquired
        Get
            dDateAcquired = mvarDBDataObject.dDateAcquired
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.dDateAcquired = (Value)
        End Set
    End Property

    Public Property dDateDisposed() As Integer Implements IMTAFIXED.dDateDisposed
        Get
            dDateDisposed = mvarDBDataObject.dDateDisposed
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.dDateDisposed = (Value)
        End Set
    End Property

    Public Property dDateNextDeprec() As Integer Implements IMTAFIXED.dDateNextDeprec
        Get
            dDateNextDeprec = mvarDBDataObject.dDateNextDeprec
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.dDateNextDeprec = (Value)
        End Set
    End Property

    Public Property dDateWarrantyExp() As Integer Implements IMTAFIXED.dDateWarrantyExp
        Get
            dDateWarrantyExp = mvarDBDataObject.dDateWarrantyExp
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.dDateWarrantyExp = (Value)
        End Set
    End Property

    Public Property dDateInsuranceRenewal() As Integer Implements IMTAFIXED.dDateInsuranceRenewal
        Get
            dDateInsuranceRenewal = mvarDBDataObject.dDateInsuranceRenewal
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.dDateInsuranceRenewal = (Value)
        End Set
    End Property

    Public Property sWarrantyStatus() As String Implements IMTAFIXED.sWarrantyStatus
        Get
            sWarrantyStatus = mvarDBDataObject.sWarrantyStatus
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sWarrantyStatus = (Value)
        End Set
    End Property

    ''' <summary>
    ''' MarshalAs Currency on both the returned value and the setter argument makes COM callers see
    ''' this as CURRENCY, a 64-bit integer scaled by 10,000 with four decimal places. For example,
    ''' 1234.5 crosses as 12,345,000. Managed callers simply get a Decimal. Every c-prefixed
    ''' property is marshalled the same way.
    ''' </summary>
    Public Property cCostPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAFIXED.cCostPrice
        Get
            cCostPrice = mvarDBDataObject.cCostPrice
        End Get

        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mvarDBDataObject.cCostPrice = (Value)
        End Set
    End Property

    Public Property sSupplierCode() As String Implements IMTAFIXED.sSupplierCode
        Get
            sSupplierCode = mvarDBDataObject.sSupplierCode
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sSupplierCode = (Value)
        End Set
    End Property

    Public Property lPurchaseBatch() As Integer Implements IMTAFIXED.lPurchaseBatch
        Get
            lPurchaseBatch = mvarDBDataObject.lPurchaseBatch
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.lPurchaseBatch = (Value)
        End Set
    End Property

    Public Property cEstDisposalValue() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAFIXED.cEstDisposalValue
        Get
            cEstDisposalValue = mvarDBDataObject.cEstDisposalValue
        End Get

        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mvarDBDataObject.cEstDisposalValue = (Value)
        End Set
    End Property

    Public Property cActualDisposalValue() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAFIXED.cActualDisposalValue
        Get
            cActualDisposalValue = mvarDBDataObject.cActualDisposalValue
        End Get

        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mvarDBDataObject.cActualDisposalValue = (Value)
        End Set
    End Property

    ''' <summary>
    ''' Stored as a column of its own and not computed here from the cost, disposal or book values,
    ''' so it changes only when it is set.
    ''' </summary>
    Public Property cProfitOnDisposal() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAFIXED.cProfitOnDisposal
        Get
            cProfitOnDisposal = mvarDBDataObject.cProfitOnDisposal
        End Get

        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mvarDBDataObject.cProfitOnDisposal = (Value)
        End Set
    End Property

    Public Property cLifetimeCost() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAFIXED.cLifetimeCost
        Get
            cLifetimeCost = mvarDBDataObject.cLifetimeCost
        End Get

        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mvarDBDataObject.cLifetimeCost = (Value)
        End Set
    End Property

    ''' <summary>
    ''' Like the other amounts, book value is only stored and read here. No depreciation is applied
    ''' to it by this class.
    ''' </summary>
    Public Property cBookValue() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAFIXED.cBookValue
        Get
            cBookValue = mvarDBDataObject.cBookValue
        End Get

        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mvarDBDataObject.cBookValue = (Value)
        End Set
    End Property

    Public Property lNLProvisionAcct() As Integer Implements IMTAFIXED.lNLProvisionAcct
        Get
            lNLProvisionAcct = mvarDBDataObject.lNLProvisionAcct
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.lNLProvisionAcct = (Value)
        End Set
    End Property

    Public Property lNLExpenseAcct() As Integer Implements IMTAFIXED.lNLExpenseAcct
        Get
            lNLExpenseAcct = mvarDBDataObject.lNLExpenseAcct
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.lNLExpenseAcct = (Value)
        End Set
    End Property

    Public Property sNLProvisionDept() As String Implements IMTAFIXED.sNLProvisionDept
        Get
            sNLProvisionDept = mvarDBDataObject.sNLProvisionDept
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sNLProvisionDept = (Value)
        End Set
    End Property

    Public Property lDeprecMethod() As Integer Implements IMTAFIXED.lDeprecMethod
        Get
            lDeprecMethod = mvarDBDataObject.lDeprecMethod
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.lDeprecMethod = (Value)
        End Set
    End Property

    Public Property lParamDefaultID() As Integer Implements IMTAFIXED.lParamDefaultID
        Get
            lParamDefaultID = mvarDBDataObject.lParamDefaultID
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.lParamDefaultID = (Value)
        End Set
    End Property

    Public Property lAssetLifetime() As Integer Implements IMTAFIXED.lAssetLifetime
        Get
            lAssetLifetime = mvarDBDataObject.lAssetLifetime
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.lAssetLifetime = (Value)
        End Set
    End Property

    ''' <summary>
    ''' Single keeps about seven significant digits, so a rate such as 0.1 is held as the nearest
    ''' binary value, not exactly.
    ''' </summary>
    Public Property sngDepreciationRate() As Single Implements IMTAFIXED.sngDepreciationRate
        Get
            sngDepreciationRate = mvarDBDataObject.sngDepreciationRate
        End Get

        Set(ByVal Value As Single)
            mvarDBDataObject.sngDepreciationRate = (Value)
        End Set
    End Property

    Public Property lLocationID() As Integer Implements IMTAFIXED.lLocationID
        Get
            lLocationID = mvarDBDataObject.lLocationID
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.lLocationID = (Value)
        End Set
    End Property

    Public Property lDeptID() As Integer Implements IMTAFIXED.lDeptID
        Get
            lDeptID = mvarDBDataObject.lDeptID
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.lDeptID = (Value)
        End Set
    End Property

    Public Property lUserId() As Integer Implements IMTAFIXED.lUserId
        Get
            lUserId = mvarDBDataObject.lUserId
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.lUserId = (Value)
        End Set
    End Property

    Public Property sInsurerCode() As String Implements IMTAFIXED.sInsurerCode
        Get
            sInsurerCode = mvarDBDataObject.sInsurerCode
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sInsurerCode = (Value)
        End Set
    End Property

    Public Property sPolicyNumber() As String Implements IMTAFIXED.sPolicyNumber
        Get
            sPolicyNumber = mvarDBDataObject.sPolicyNumber
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sPolicyNumber = (Value)
        End Set
    End Property

    Public Property sAssetNumber() As String Implements IMTAFIXED.sAssetNumber
        Get
            sAssetNumber = mvarDBDataObject.sAssetNumber
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sAssetNumber = (Value)
        End Set
    End Property

    ''' <summary>
    ''' The three custom fields are plain strings passed through unchanged. Any meaning they carry
    ''' is decided by callers.
    ''' </summary>
    Public Property sCustomField1() As String Implements IMTAFIXED.sCustomField1
        Get
            sCustomField1 = mvarDBDataObject.sCustomField1
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sCustomField1 = (Value)
        End Set
    End Property

    Public Property sCustomField2() As String Implements IMTAFIXED.sCustomField2
        Get
            sCustomField2 = mvarDBDataObject.sCustomField2
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sCustomField2 = (Value)
        End Set
    End Property

    Public Property sCustomField3() As String Implements IMTAFIXED.sCustomField3
        Get
            sCustomField3 = mvarDBDataObject.sCustomField3
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sCustomField3 = (Value)
        End Set
    End Property

    Public Property sDisposalCustCode() As String Implements IMTAFIXED.sDisposalCustCode
        Get
            sDisposalCustCode = mvarDBDataObject.sDisposalCustCode
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sDisposalCustCode = (Value)
        End Set
    End Property

    Public Property lDisposalBatch() As Integer Implements IMTAFIXED.lDisposalBatch
        Get
            lDisposalBatch = mvarDBDataObject.lDisposalBatch
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.lDisposalBatch = (Value)
        End Set
    End Property

    Public Property sImagePath() As String Implements IMTAFIXED.sImagePath
        Get
            sImagePath = mvarDBDataObject.sImagePath
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sImagePath = (Value)
        End Set
    End Property

    Public Property lCurrentDeprecPoint() As Integer Implements IMTAFIXED.lCurrentDeprecPoint
        Get
            lCurrentDeprecPoint = mvarDBDataObject.lCurrentDeprecPoint
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.lCurrentDeprecPoint = (Value)
        End Set
    End Property

    Public Property lDepreciationIntervalID() As Integer Implements IMTAFIXED.lDepreciationIntervalID
        Get
            lDepreciationIntervalID = mvarDBDataObject.lDepreciationIntervalID
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.lDepreciationIntervalID = (Value)
        End Set
    End Property

    Public Property sNLExpenseDept() As String Implements IMTAFIXED.sNLExpenseDept
        Get
            sNLExpenseDept = mvarDBDataObject.sNLExpenseDept
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sNLExpenseDept = (Value)
        End Set
    End Property

    Public Property lNLCostAcct() As Integer Implements IMTAFIXED.lNLCostAcct
        Get
            lNLCostAcct = mvarDBDataObject.lNLCostAcct
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.lNLCostAcct = (Value)
        End Set
    End Property

    Public Property sNLCostDept() As String Implements IMTAFIXED.sNLCostDept
        Get
            sNLCostDept = mvarDBDataObject.sNLCostDept
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sNLCostDept = (Value)
        End Set
    End Property

    Public Property lDisposalMethod() As Integer Implements IMTAFIXED.lDisposalMethod
        Get
            lDisposalMethod = mvarDBDataObject.lDisposalMethod
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.lDisposalMethod = (Value)
        End Set
    End Property

    Public Property lOriginalAssetID() As Integer Implements IMTAFIXED.lOriginalAssetID
        Get
            lOriginalAssetID = mvarDBDataObject.lOriginalAssetID
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.lOriginalAssetID = (Value)
        End Set
    End Property

    Public Property cInitialBookValue() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAFIXED.cInitialBookValue
        Get
            cInitialBookValue = mvarDBDataObject.cInitialBookValue
        End Get

        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mvarDBDataObject.cInitialBookValue = (Value)
        End Set
    End Property

    Public Property lInitialDepreciationPoint() As Integer Implements IMTAFIXED.lInitialDepreciationPoint
        Get
            lInitialDepreciationPoint = mvarDBDataObject.lInitialDepreciationPoint
        End Get

        Set(ByVal Value As Integer)
            mvarDBDataObject.lInitialDepreciationPoint = (Value)
        End Set
    End Property

#End Region

#Region " Class Methods "
    'wrappers for class methods
    Public Function RecordLengthIsValid() As Boolean Implements IMTAFIXED.RecordLengthIsValid
        Dim mReturnValue As Boolean
        ' True only when the business object's record length equals the total length the field
        ' object reports for its fields. For example, a record length of 400 against fields
        ' totalling 396 gives False, meaning the field layout and the file record do not agree.
        mReturnValue = mvarBusObj.Length = mvarDBDataObject.GetFieldsLen
        Return mReturnValue
    End Function

    Public Function GetLastError() As Integer Implements IMTAFIXED.GetLastError
        Dim mReturnValue As Integer
        ' Within this class, the last error number from the business object is the only failure
        ' detail available after Open, a Find, Update or Insert returns False.
        mReturnValue = mvarBusObj.GetLastError()
        Return mReturnValue
    End Function

    Public Function Clone() As IMTAFIXED Implements IMTAFIXED.Clone
        ' The new instance runs the full constructor, so it has its own business object and field
        ' object.
        Dim mReturnValue As MTAFIXED = New MTAFIXED
        ' Only the field buffer contents are copied across. The clone therefore holds the same
        ' column values, but nothing else from this instance's business object, such as an opened
        ' file, is passed to it.
        mReturnValue.mvarDBDataObject.FieldsBuffer.CopyFrom(mvarDBDataObject.FieldsBuffer)
        Return mReturnValue
    End Function

    Public Function CRC() As Integer Implements IMTAFIXED.CRC
        Dim mReturnValue As Integer
        ' Comes from the field object rather than the business object, so it reflects values set
        ' through the properties since the field object was last replaced.
        mReturnValue = mvarDBDataObject.GetCRC
        Return mReturnValue
    End Function

    ''' <summary>
    ''' TableName, Count and Length are read from the business object each time they are used;
    ''' nothing is cached in this class.
    ''' </summary>
    Public ReadOnly Property TableName() As String Implements IMTAFIXED.TableName
        Get
            Return mvarBusObj.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTAFIXED.Count
        Get
            Return mvarBusObj.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTAFIXED.Length
        Get
            Return mvarBusObj.Length
        End Get
    End Property

    ''' <summary>
    ''' Passes straight through. The field object is left as it is.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTAFIXED.ReIndex
        Dim mReturnValue As Boolean
        mReturnValue = mvarBusObj.ReIndex()
        Return mReturnValue
    End Function

    ''' <summary>
    ''' The optional arguments default to an empty file name, the Normal open mode and no
    ''' transaction. All four go unchanged to the business object, whose result is returned. The
    ''' field object is not replaced, so values set before Open are still visible after it.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAFIXED.Open
        Dim mReturnValue As Boolean
        mReturnValue = mvarBusObj.Open(DataPath, FileName, OpenMode, TrxID)
        Return mReturnValue
    End Function

    ''' <summary>
    ''' Like Open, Close leaves the field object in place.
    ''' </summary>
    Public Function Close() As Boolean Implements IMTAFIXED.Close
        Return mvarBusObj.Close()
    End Function

    ''' <summary>
    ''' SearchByKey0 and SearchByUniqueID both call the business object's SearchByKey0, so the
    ''' numbered and named forms can be used interchangeably. Keys 1 to 4 are paired the same way,
    ''' taking the code, asset category, next depreciation date and asset number respectively.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTAFIXED.SearchByKey0
        mvarBusObj.SearchByKey0(lUniqueID)
    End Sub

    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTAFIXED.SearchByUniqueID
        mvarBusObj.SearchByKey0(lUniqueID)
    End Sub

    ''' <summary>
    ''' The PopulateKey calls take no argument and leave the field object unchanged. What values
    ''' they use is decided inside the business object.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAFIXED.PopulateKey0
        mvarBusObj.PopulateKey0()
    End Sub

    Public Sub SearchByKey1(ByVal sCode As String) Implements IMTAFIXED.SearchByKey1
        mvarBusObj.SearchByKey1(sCode)
    End Sub

    Public Sub SearchByCode(ByVal sCode As String) Implements IMTAFIXED.SearchByCode
        mvarBusObj.SearchByKey1(sCode)
    End Sub

    Public Sub PopulateKey1() Implements IMTAFIXED.PopulateKey1
        mvarBusObj.PopulateKey1()
    End Sub

    Public Sub SearchByKey2(ByVal lAssetCategory As Integer) Implements IMTAFIXED.SearchByKey2
        mvarBusObj.SearchByKey2(lAssetCategory)
    End Sub

    Public Sub SearchByAssetCategory(ByVal lAssetCategory As Integer) Implements IMTAFIXED.SearchByAssetCategory
        mvarBusObj.SearchByKey2(lAssetCategory)
    End Sub

    Public Sub PopulateKey2() Implements IMTAFIXED.PopulateKey2
        mvarBusObj.PopulateKey2()
    End Sub

    ''' <summary>
    ''' The date key takes the same Integer form as the dDateNextDeprec property, with no conversion
    ''' on the way.
    ''' </summary>
    Public Sub SearchByKey3(ByVal dDateNextDeprec As Integer) Implements IMTAFIXED.SearchByKey3
        mvarBusObj.SearchByKey3(dDateNextDeprec)
    End Sub

    Public Sub SearchByDateNextDeprec(ByVal dDateNextDeprec As Integer) Implements IMTAFIXED.SearchByDateNextDeprec
        mvarBusObj.SearchByKey3(dDateNextDeprec)
    End Sub

    Public Sub PopulateKey3() Implements IMTAFIXED.PopulateKey3
        mvarBusObj.PopulateKey3()
    End Sub

    Public Sub SearchByKey4(ByVal sAssetNumber As String) Implements IMTAFIXED.SearchByKey4
        mvarBusObj.SearchByKey4(sAssetNumber)
    End Sub

    Public Sub SearchByAssetNumber(ByVal sAssetNumber As String) Implements IMTAFIXED.SearchByAssetNumber
        mvarBusObj.SearchByKey4(sAssetNumber)
    End Sub

    Public Sub PopulateKey4() Implements IMTAFIXED.PopulateKey4
        mvarBusObj.PopulateKey4()
    End Sub

    ''' <summary>
    ''' Each Find passes its lock type, which defaults to none, to the business object and returns
    ''' that object's result. Test this result before trusting the properties.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFIXED.FindLessOrEqual
        Dim mReturnValue As Boolean
        mReturnValue = mvarBusObj.FindLessOrEqual(LockType)
        ' Reassigned even when the find fails, so anything set through the properties before the
        ' call is no longer visible through this instance.
        mvarDBDataObject = mvarBusObj.CreateFieldsCollection
        Return mReturnValue
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFIXED.FindLessThan
        Dim mReturnValue As Boolean
        mReturnValue = mvarBusObj.FindLessThan(LockType)
        mvarDBDataObject = mvarBusObj.CreateFieldsCollection
        Return mReturnValue
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFIXED.FindLast
        Dim mReturnValue As Boolean
        mReturnValue = mvarBusObj.FindLast(LockType)
        mvarDBDataObject = mvarBusObj.CreateFieldsCollection
        Return mReturnValue
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFIXED.FindPrevious
        Dim mReturnValue As Boolean
        mReturnValue = mvarBusObj.FindPrevious(LockType)
        mvarDBDataObject = mvarBusObj.CreateFieldsCollection
        Return mReturnValue
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFIXED.FindExact
        Dim mReturnValue As Boolean
        mReturnValue = mvarBusObj.FindExact(LockType)
        mvarDBDataObject = mvarBusObj.CreateFieldsCollection
        Return mReturnValue
    End Function

    ''' <summary>
    ''' To step through records, call FindFirst and then FindNext until False, reading the
    ''' properties after each call, because each call replaces the field object.
    ''' </summary>
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFIXED.FindNext
        Dim mReturnValue As Boolean
        mReturnValue = mvarBusObj.FindNext(LockType)
        mvarDBDataObject = mvarBusObj.CreateFieldsCollection
        Return mReturnValue
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFIXED.FindFirst
        Dim mReturnValue As Boolean
        mReturnValue = mvarBusObj.FindFirst(LockType)
        mvarDBDataObject = mvarBusObj.CreateFieldsCollection
        Return mReturnValue
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFIXED.FindNearest
        Dim mReturnValue As Boolean
        mReturnValue = mvarBusObj.FindNearest(LockType)
        mvarDBDataObject = mvarBusObj.CreateFieldsCollection
        Return mReturnValue
    End Function

    ''' <summary>
    ''' Unlike the Find methods and Insert, Update does not replace the field object, so property
    ''' values remain as they were after the call.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAFIXED.Update
        Return mvarBusObj.Update()
    End Function

    ''' <summary>
    ''' Routes through InsertFromSimilarTable with this instance as the source, so both insert paths
    ''' share one set of steps.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTAFIXED.Insert
        Dim mReturnValue As Boolean
        mReturnValue = InsertFromSimilarTable(Me)
        Return mReturnValue
    End Function

    ''' <summary>
    ''' Table must not be Nothing, since its field object is read at once. It may be this instance
    ''' or another MTAFIXED, opened or not.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAFIXED) As Boolean Implements IMTAFIXED.InsertFromSimilarTable
        Dim mReturnValue As Boolean
        ' The business object is given the result of the source field object's Clone call, not the
        ' field object itself. When the source is Me, this is this instance's own field object.
        mvarBusObj.SetFieldsCollection(Table.mvarDBDataObject.Clone())
        mReturnValue = mvarBusObj.Insert()
        ' Replaced whether or not the insert succeeded, so after the call the properties show what
        ' the business object hands back, not necessarily the values that were set.
        mvarDBDataObject = mvarBusObj.CreateFieldsCollection
        Return mReturnValue
    End Function

    ''' <summary>
    ''' Passes straight to the business object and does not replace the field object.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAFIXED.Zap
        Return mvarBusObj.Zap()
    End Function

#End Region
End Class
