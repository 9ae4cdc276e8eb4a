Imports System.Runtime.InteropServices

#Region "Data object class: MTAFADSP"
''' <summary>
''' Provides access to the DRANOVAN.NET table dbo.TAFADSP
''' </summary>
Public Class MTAFADSP
    Implements IMTAFADSP

#Region "Data context: btrieve file object"
    ''' <summary>
    ''' Each instance builds its own file object in the constructor. All reads, writes and
    ''' navigation for this table go through it, and nothing here shares it between instances.
    ''' </summary>
    Private boDb As TASPROXYBPEUDLib.BTAFADSP
    ''' <summary>
    ''' Friend so that InsertFromSimilarTable can read the record held by another instance.
    ''' Every property reads and writes this object, and it is replaced after each find and
    ''' insert, so a reference kept from earlier may no longer be the buffer the properties use.
    ''' </summary>
    Friend tbRecord As TASPROXYBPEUDLib.TAFADSP
#End Region

#Region "Construction"
    ''' <summary>
    ''' Creates a new Business Object
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' A failure creating the file object or fetching its buffer leaves the constructor by
        ' exception, so no half-built object reaches the caller.
        Try
            boDb = New TASPROXYBPEUDLib.BTAFADSP
            ' The buffer is fetched once here so the properties can be used before any find.
            ' The finds and the insert fetch it again afterwards.
            tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFADSP)
        Catch excep As Exception
            Throw excep
        End Try
    End Sub
#End Region

#Region "Exposed Record Fields"
    ''' <summary>
    ''' Gets and Sets lUniqueID [TAFADSP_A.uniqueid]
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTAFADSP.lUniqueID
        Get
            lUniqueID = tbRecord.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            tbRecord.lUniqueID = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sCode [TAFADSP_A.aa]
    ''' </summary>
    Public Property sCode() As String Implements IMTAFADSP.sCode
        Get
            sCode = tbRecord.sCode
        End Get
        Set(ByVal Value As String)
            tbRecord.sCode = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sName [TAFADSP_A.ab]
    ''' </summary>
    Public Property sName() As String Implements IMTAFADSP.sName
        Get
            sName = tbRecord.sName
        End Get
        Set(ByVal Value As String)
            tbRecord.sName = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sDescription [TAFADSP_A.ac]
    ''' </summary>
    Public Property sDescription() As String Implements IMTAFADSP.sDescription
        Get
            sDescription = tbRecord.sDescription
        End Get
        Set(ByVal Value As String)
            tbRecord.sDescription = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets lAssetCategory [TAFADSP_A.acf]
    ''' </summary>
    Public Property lAssetCategory() As Integer Implements IMTAFADSP.lAssetCategory
        Get
            lAssetCategory = tbRecord.lAssetCategory
        End Get
        Set(ByVal Value As Integer)
            tbRecord.lAssetCategory = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets dDateAcquired [TAFADSP_A.ad]
    ''' </summary>
    Public Property dDateAcquired() As Integer Implements IMTAFADSP.dDateAcquired
        Get
            dDateAcquired = tbRecord.dDateAcquired
        End Get
        Set(ByVal Value As Integer)
            tbRecord.dDateAcquired = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets dDateDisposed [TAFADSP_A.ae]
    ''' </summary>
    Public Property dDateDisposed() As Integer Implements IMTAFADSP.dDateDisposed
        Get
            dDateDisposed = tbRecord.dDateDisposed
        End Get
        Set(ByVal Value As Integer)
            tbRecord.dDateDisposed = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets dDateNextDeprec [TAFADSP_A.aet]
    ''' </summary>
    Public Property dDateNextDeprec() As Integer Implements IMTAFADSP.dDateNextDeprec
        Get
            dDateNextDeprec = tbRecord.dDateNextDeprec
        End Get
        Set(ByVal Value As Integer)
            tbRecord.dDateNextDeprec = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets dDateWarrantyExp [TAFADSP_A.af]
    ''' </summary>
    Public Property dDateWarrantyExp() As Integer Implements IMTAFADSP.dDateWarrantyExp
        Get
            dDateWarrantyExp = tbRecord.dDateWarrantyExp
        End Get
        Set(ByVal Value As Integer)
            tbRecord.dDateWarrantyExp = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets dDateInsuranceRenewal [TAFADSP_A.ag]
    ''' </summary>
    Public Property dDateInsuranceRenewal() As Integer Implements IMTAFADSP.dDateInsuranceRenewal
        Get
            dDateInsuranceRenewal = tbRecord.dDateInsuranceRenewal
        End Get
        Set(ByVal Value As Integer)
            tbRecord.dDateInsuranceRenewal = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sWarrantyStatus [TAFADSP_A.ah]
    ''' </summary>
    Public Property sWarrantyStatus() As String Implements IMTAFADSP.sWarrantyStatus
        Get
            sWarrantyStatus = tbRecord.sWarrantyStatus
        End Get
        Set(ByVal Value As String)
            tbRecord.sWarrantyStatus = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets cCostPrice [TAFADSP_A.ai]
    ''' </summary>
    Public Property cCostPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAFADSP.cCostPrice
        Get
            ' When this property is reached through COM, the MarshalAs attribute sends the
            ' Decimal as a CURRENCY. That is a 64-bit integer scaled by 10,000, giving four
            ' decimal places and a range of about ±922 trillion. For example, 1234.5678
            ' travels as 12345678, and a fifth decimal place is rounded away.
            cCostPrice = CDec(tbRecord.cCostPrice)
        End Get
        Set(ByVal Value As Decimal)
            tbRecord.cCostPrice = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sSupplierCode [TAFADSP_A.aj]
    ''' </summary>
    Public Property sSupplierCode() As String Implements IMTAFADSP.sSupplierCode
        Get
            sSupplierCode = tbRecord.sSupplierCode
        End Get
        Set(ByVal Value As String)
            tbRecord.sSupplierCode = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets lPurchaseBatch [TAFADSP_A.ak]
    ''' </summary>
    Public Property lPurchaseBatch() As Integer Implements IMTAFADSP.lPurchaseBatch
        Get
            lPurchaseBatch = tbRecord.lPurchaseBatch
        End Get
        Set(ByVal Value As Integer)
            tbRecord.lPurchaseBatch = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets cEstDisposalValue [TAFADSP_A.al]
    ''' </summary>
    Public Property cEstDisposalValue() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAFADSP.cEstDisposalValue
        Get
            ' Crosses COM as a CURRENCY, like cCostPrice: four decimal places, about ±922
            ' trillion.
            cEstDisposalValue = CDec(tbRecord.cEstDisposalValue)
        End Get
        Set(ByVal Value As Decimal)
            tbRecord.cEstDisposalValue = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets cActualDisposalValue [TAFADSP_A.am]
    ''' </summary>
    Public Property cActualDisposalValue() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAFADSP.cActualDisposalValue
        Get
            ' Crosses COM as a CURRENCY, like cCostPrice: four decimal places, about ±922
            ' trillion.
            cActualDisposalValue = CDec(tbRecord.cActualDisposalValue)
        End Get
        Set(ByVal Value As Decimal)
            tbRecord.cActualDisposalValue = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets cProfitOnDisposal [TAFADSP_A.an]
    ''' </summary>
    Public Property cProfitOnDisposal() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAFADSP.cProfitOnDisposal
        Get
            ' Crosses COM as a CURRENCY, like cCostPrice: four decimal places, about ±922
            ' trillion.
            cProfitOnDisposal = CDec(tbRecord.cProfitOnDisposal)
        End Get
        Set(ByVal Value As Decimal)
            tbRecord.cProfitOnDisposal = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets cLifetimeCost [TAFADSP_A.ao]
    ''' </summary>
    Public Property cLifetimeCost() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAFADSP.cLifetimeCost
        Get
            ' Crosses COM as a CURRENCY, like cCostPrice: four decimal places, about ±922
            ' trillion.
            cLifetimeCost = CDec(tbRecord.cLifetimeCost)
        End Get
        Set(ByVal Value As Decimal)
            tbRecord.cLifetimeCost = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets cBookValue [TAFADSP_A.ap]
    ''' </summary>
    Public Property cBookValue() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAFADSP.cBookValue
        Get
            ' Crosses COM as a CURRENCY, like cCostPrice: four decimal places, about ±922
            ' trillion.
            cBookValue = CDec(tbRecord.cBookValue)
        End Get
        Set(ByVal Value As Decimal)
            tbRecord.cBookValue = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets lNLProvisionAcct [TAFADSP_A.aq]
    ''' </summary>
    Public Property lNLProvisionAcct() As Integer Implements IMTAFADSP.lNLProvisionAcct
        Get
            lNLProvisionAcct = tbRecord.lNLProvisionAcct
        End Get
        Set(ByVal Value As Integer)
            tbRecord.lNLProvisionAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets lNLExpenseAcct [TAFADSP_A.ar]
    ''' </summary>
    Public Property lNLExpenseAcct() As Integer Implements IMTAFADSP.lNLExpenseAcct
        Get
            lNLExpenseAcct = tbRecord.lNLExpenseAcct
        End Get
        Set(ByVal Value As Integer)
            tbRecord.lNLExpenseAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sNLProvisionDept [TAFADSP_A.as]
    ''' </summary>
    Public Property sNLProvisionDept() As String Implements IMTAFADSP.sNLProvisionDept
        Get
            sNLProvisionDept = tbRecord.sNLProvisionDept
        End Get
        Set(ByVal Value As String)
            tbRecord.sNLProvisionDept = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets lDeprecMethod [TAFADSP_A.at]
    ''' </summary>
    Public Property lDeprecMethod() As Integer Implements IMTAFADSP.lDeprecMethod
        Get
            lDeprecMethod = tbRecord.lDeprecMethod
        End Get
        Set(ByVal Value As Integer)
            tbRecord.lDeprecMethod = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets lParamDefaultID [TAFADSP_A.au]
    ''' </summary>
    Public Property lParamDefaultID() As Integer Implements IMTAFADSP.lParamDefaultID
        Get
            lParamDefaultID = tbRecord.lParamDefaultID
        End Get
        Set(ByVal Value As Integer)
            tbRecord.lParamDefaultID = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets lAssetLifetime [TAFADSP_A.av]
    ''' </summary>
    Public Property lAssetLifetime() As Integer Implements IMTAFADSP.lAssetLifetime
        Get
            lAssetLifetime = tbRecord.lAssetLifetime
        End Get
        Set(ByVal Value As Integer)
            tbRecord.lAssetLifetime = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sngDepreciationRate [TAFADSP_A.aw]
    ''' </summary>
    Public Property sngDepreciationRate() As Single Implements IMTAFADSP.sngDepreciationRate
        Get
            ' The value is returned as Single, which keeps about seven significant digits, so
            ' a rate of 12.345678 reads back as 12.34568.
            sngDepreciationRate = CSng(tbRecord.sngDepreciationRate)
        End Get
        Set(ByVal Value As Single)
            tbRecord.sngDepreciationRate = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets lLocationID [TAFADSP_A.ax]
    ''' </summary>
    Public Property lLocationID() As Integer Implements IMTAFADSP.lLocationID
        Get
            lLocationID = tbRecord.lLocationID
        End Get
        Set(ByVal Value As Integer)
            tbRecord.lLocationID = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets lDeptID [TAFADSP_A.az]
    ''' </summary>
    Public Property lDeptID() As Integer Implements IMTAFADSP.lDeptID
        Get
            lDeptID = tbRecord.lDeptID
        End Get
        Set(ByVal Value As Integer)
            tbRecord.lDeptID = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets lUserId [TAFADSP_A.b]
    ''' </summary>
    Public Property lUserId() As Integer Implements IMTAFADSP.lUserId
        Get
            lUserId = tbRecord.lUserId
        End Get
        Set(ByVal Value As Integer)
            tbRecord.lUserId = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sInsurerCode [TAFADSP_A.ba]
    ''' </summary>
    Public Property sInsurerCode() As String Implements IMTAFADSP.sInsurerCode
        Get
            sInsurerCode = tbRecord.sInsurerCode
        End Get
        Set(ByVal Value As String)
            tbRecord.sInsurerCode = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sPolicyNumber [TAFADSP_A.bb]
    ''' </summary>
    Public Property sPolicyNumber() As String Implements IMTAFADSP.sPolicyNumber
        Get
            sPolicyNumber = tbRecord.sPolicyNumber
        End Get
        Set(ByVal Value As String)
            tbRecord.sPolicyNumber = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sAssetNumber [TAFADSP_A.bbc]
    ''' </summary>
    Public Property sAssetNumber() As String Implements IMTAFADSP.sAssetNumber
        Get
            sAssetNumber = tbRecord.sAssetNumber
        End Get
        Set(ByVal Value As String)
            tbRecord.sAssetNumber = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sCustomField1 [TAFADSP_A.bbd]
    ''' </summary>
    Public Property sCustomField1() As String Implements IMTAFADSP.sCustomField1
        Get
            sCustomField1 = tbRecord.sCustomField1
        End Get
        Set(ByVal Value As String)
            tbRecord.sCustomField1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sCustomField2 [TAFADSP_A.bbe]
    ''' </summary>
    Public Property sCustomField2() As String Implements IMTAFADSP.sCustomField2
        Get
            sCustomField2 = tbRecord.sCustomField2
        End Get
        Set(ByVal Value As String)
            tbRecord.sCustomField2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sCustomField3 [TAFADSP_A.bbf]
    ''' </summary>
    Public Property sCustomField3() As String Implements IMTAFADSP.sCustomField3
        Get
            sCustomField3 = tbRecord.sCustomField3
        End Get
        Set(ByVal Value As String)
            tbRecord.sCustomField3 = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sDisposalCustCode [TAFADSP_A.bbg]
    ''' </summary>
    Public Property sDisposalCustCode() As String Implements IMTAFADSP.sDisposalCustCode
        Get
            sDisposalCustCode = tbRecord.sDisposalCustCode
        End Get
        Set(ByVal Value As String)
            tbRecord.sDisposalCustCode = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets lDisposalBatch [TAFADSP_A.bbh]
    ''' </summary>
    Public Property lDisposalBatch() As Integer Implements IMTAFADSP.lDisposalBatch
        Get
            lDisposalBatch = tbRecord.lDisposalBatch
        End Get
        Set(ByVal Value As Integer)
            tbRecord.lDisposalBatch = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sImagePath [TAFADSP_A.bbi]
    ''' </summary>
    Public Property sImagePath() As String Implements IMTAFADSP.sImagePath
        Get
            sImagePath = tbRecord.sImagePath
        End Get
        Set(ByVal Value As String)
            tbRecord.sImagePath = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets lCurrentDeprecPoint [TAFADSP_A.bbj]
    ''' </summary>
    Public Property lCurrentDeprecPoint() As Integer Implements IMTAFADSP.lCurrentDeprecPoint
        Get
            lCurrentDeprecPoint = tbRecord.lCurrentDeprecPoint
        End Get
        Set(ByVal Value As Integer)
            tbRecord.lCurrentDeprecPoint = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets lDepreciationIntervalID [TAFADSP_A.bbk]
    ''' </summary>
    Public Property lDepreciationIntervalID() As Integer Implements IMTAFADSP.lDepreciationIntervalID
        Get
            lDepreciationIntervalID = tbRecord.lDepreciationIntervalID
        End Get
        Set(ByVal Value As Integer)
            tbRecord.lDepreciationIntervalID = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sNLExpenseDept [TAFADSP_A.bbl]
    ''' </summary>
    Public Property sNLExpenseDept() As String Implements IMTAFADSP.sNLExpenseDept
        Get
            sNLExpenseDept = tbRecord.sNLExpenseDept
        End Get
        Set(ByVal Value As String)
            tbRecord.sNLExpenseDept = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets lNLCostAcct [TAFADSP_A.bbm]
    ''' </summary>
    Public Property lNLCostAcct() As Integer Implements IMTAFADSP.lNLCostAcct
        Get
            lNLCostAcct = tbRecord.lNLCostAcct
        End Get
        Set(ByVal Value As Integer)
            tbRecord.lNLCostAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sNLCostDept [TAFADSP_A.bbn]
    ''' </summary>
    Public Property sNLCostDept() As String Implements IMTAFADSP.sNLCostDept
        Get
            sNLCostDept = tbRecord.sNLCostDept
        End Get
        Set(ByVal Value As String)
            tbRecord.sNLCostDept = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets lDisposalMethod [TAFADSP_A.bbo]
    ''' </summary>
    Public Property lDisposalMethod() As Integer Implements IMTAFADSP.lDisposalMethod
        Get
            lDisposalMethod = tbRecord.lDisposalMethod
        End Get
        Set(ByVal Value As Integer)
            tbRecord.lDisposalMethod = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets lOriginalAssetID [TAFADSP_A.bbp]
    ''' </summary>
    Public Property lOriginalAssetID() As Integer Implements IMTAFADSP.lOriginalAssetID
        Get
            lOriginalAssetID = tbRecord.lOriginalAssetID
        End Get
        Set(ByVal Value As Integer)
            tbRecord.lOriginalAssetID = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets cInitialBookValue [TAFADSP_A.bbq]
    ''' </summary>
    Public Property cInitialBookValue() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAFADSP.cInitialBookValue
        Get
            ' Crosses COM as a CURRENCY, like cCostPrice: four decimal places, about ±922
            ' trillion.
            cInitialBookValue = CDec(tbRecord.cInitialBookValue)
        End Get
        Set(ByVal Value As Decimal)
            tbRecord.cInitialBookValue = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets lInitialDepreciationPoint [TAFADSP_A.bbr]
    ''' </summary>
    Public Property lInitialDepreciationPoint() As Integer Implements IMTAFADSP.lInitialDepreciationPoint
        Get
            lInitialDepreciationPoint = tbRecord.lInitialDepreciationPoint
        End Get
        Set(ByVal Value As Integer)
            tbRecord.lInitialDepreciationPoint = Value
        End Set
    End Property

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Checks that the length of Record structures in VB matches that in Rapid Recorder
    ''' </summary>
    ''' <returns>True indicates a match - all OK</returns>
    ''' <remarks>This function must match a similar function in Rapid Recorder</remarks>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAFADSP.RecordLengthIsValid
        ' The first = assigns the result and the second compares. The result is True only when
        ' the length the file object reports equals the length of the record structure; a file
        ' reporting 210 against a structure of 206 gives False.
        RecordLengthIsValid = boDb.Length = tbRecord.sLength()
    End Function

    ''' <summary>
    ''' Read this straight after a find, insert, update or zap returns False. The write methods'
    ''' remarks point here for the raw code.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTAFADSP.GetLastError
        GetLastError = boDb.GetLastError()
    End Function

    Public Function Clone() As IMTAFADSP Implements IMTAFADSP.Clone
        Dim clonerecord As New MTAFADSP
        clonerecord.tbRecord.UserID.CopyFrom(Me.tbRecord.UserID)
        Clone = clonerecord
    End Function

    ''' <summary>
    ''' Computed from the record this object currently holds, so call it after the find or
    ''' insert that loaded the record you mean.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAFADSP.CRC
        CRC = tbRecord.CRC()
    End Function
#End Region

#Region "Business Object Pass-Through Methods"
#Region "Retrieve Data"
    ''' <summary>
    ''' Retrieves the data table name
    ''' </summary>
    ''' <remarks>Required when passing the object through remoting</remarks>
    Public ReadOnly Property TableName() As String Implements IMTAFADSP.TableName
        Get
            TableName = boDb.TableName
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the number of physical rows in the table.
    ''' </summary>
    ''' <remarks>
    ''' Note that a table contains a Top-Of-File and an End-Of-File; thus the minimum Count value will be 2.
    ''' </remarks>
    Public ReadOnly Property Count() As Integer Implements IMTAFADSP.Count
        Get
            Count = boDb.Count
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the physical length of the table record structure
    ''' </summary>
    Public ReadOnly Property Length() As Integer Implements IMTAFADSP.Length
        Get
            Length = boDb.Length()
        End Get
    End Property

    ''' <summary>
    ''' Re-indexes the tbRecord
    ''' </summary>
    ''' <remarks>
    ''' This function will 'pack' the table, removing any deleted records.
    ''' It will remove any imbalances in the contained indexes, 
    ''' and will optimise the physical structure for subsequent data seeking.
    ''' The 'packing' action also invalidates the physical record address (RA), 
    ''' which is critical to some business logic (other index functions may use the RA) 
    ''' so may affect the operation of your calling routines.
    ''' </remarks>
    Public Function ReIndex() As Boolean Implements IMTAFADSP.ReIndex
        ReIndex = boDb.ReIndex()
    End Function

#End Region

#Region "File Connection - VB/DLL Only"
    ''' <summary>
    ''' Opens the table in non-transactional mode
    ''' </summary>
    ''' <param name="DataPath">Location of the .DBD file which defines the source table</param>
    ''' <param name="FileName">Name of the source table</param>
    ''' <param name="OpenMode">Opening mode as defined in pvbTypes.btrOpen</param>
    ''' <param name="TrxID">Transaction ID in which to have the file opened (only in DLL use)</param>
    ''' <remarks>Using serviced components, TxxxID will default to pvbTypes.eTrxNone </remarks>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", _
                         Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                         Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAFADSP.Open
        Open = boDb.btOpen(DataPath, FileName, OpenMode, TrxID)
    End Function

    ''' <summary>
    ''' Closes the table
    ''' </summary>
    Public Function Close() As Boolean Implements IMTAFADSP.Close
        Close = boDb.Close()
    End Function
#End Region

#Region "Index methods"
    ''' <summary>
    ''' Primes the Access object to conduct a find based on the values in 'Key0' index
    ''' </summary>
    ''' <param name="lUniqueID">zero-based index segment value</param>
    ''' <remarks>This function needed only if an overloaded call to FindXXX is NOT used</remarks>
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTAFADSP.SearchByKey0
        ' This only primes Key0. tbRecord is not re-fetched and nothing is returned, so call a
        ' find afterwards to learn whether a record matches and to load its fields.
        boDb.btFindKey0(lUniqueID)
    End Sub

    ''' <summary>
    ''' Conducts a search in the 'Key0' index (Returns current record, does not return success or failure)
    ''' </summary>
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTAFADSP.SearchByUniqueID
        ' Same call as SearchByKey0. It also leaves tbRecord untouched, so the current record
        ' is only visible through the properties after a find.
        boDb.btFindKey0(lUniqueID)
    End Sub

    ''' <summary>
    ''' Populates the 'Key0' search values from the current record
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAFADSP.PopulateKey0
        'Any change here should be reflected in both PopulateKey0 AND SearchByKey0()
        boDb.btPopulateKey0()
    End Sub

    ''' <summary>
    ''' Primes the Access object to conduct a find based on the values in 'Key1' index
    ''' </summary>
    ''' <param name="sCode">zero-based index segment value</param>
    ''' <remarks>This function needed only if an overloaded call to FindXXX is NOT used</remarks>
    Public Sub SearchByKey1(ByVal sCode As String) Implements IMTAFADSP.SearchByKey1
        ' This only primes Key1 with sCode. No result is returned and tbRecord is not
        ' refreshed until a find runs.
        boDb.btFindKey1(sCode)
    End Sub

    ''' <summary>
    ''' Conducts a search in the 'Key1' index
    ''' </summary>
    Public Sub SearchByCode(ByVal sCode As String) Implements IMTAFADSP.SearchByCode
        ' Same call as SearchByKey1. A find must follow before the fields show a matching
        ' record.
        boDb.btFindKey1(sCode)
    End Sub

    ''' <summary>
    ''' Populates the 'Key1' search values from the current record
    ''' </summary>
    Public Sub PopulateKey1() Implements IMTAFADSP.PopulateKey1
        'Any change here should be reflected in both PopulateKey1 AND SearchByKey1()
        boDb.btPopulateKey1()

    End Sub

    ''' <summary>
    ''' Primes the Access object to conduct a find based on the values in 'Key2' index
    ''' </summary>
    ''' <param name="lAssetCategory">zero-based index segment value</param>
    ''' <remarks>This function needed only if an overloaded call to FindXXX is NOT used</remarks>
    Public Sub SearchByKey2(ByVal lAssetCategory As Integer) Implements IMTAFADSP.SearchByKey2
        ' This only primes Key2 with lAssetCategory. No result is returned and tbRecord is not
        ' refreshed until a find runs.
        boDb.btFindKey2(lAssetCategory)
    End Sub

    ''' <summary>
    ''' Conducts a search in the 'Key2' index
    ''' </summary>
    Public Sub SearchByAssetCategory(ByVal lAssetCategory As Integer) Implements IMTAFADSP.SearchByAssetCategory
        ' Same call as SearchByKey2. A find must follow before the fields show a matching
        ' record.
        boDb.btFindKey2(lAssetCategory)
    End Sub

    ''' <summary>
    ''' Populates the 'Key2' search values from the current record
    ''' </summary>
    Public Sub PopulateKey2() Implements IMTAFADSP.PopulateKey2
        'Any change here should be reflected in both PopulateKey2 AND SearchByKey2()
        boDb.btPopulateKey2()

    End Sub

    ''' <summary>
    ''' Primes the Access object to conduct a find based on the values in 'Key3' index
    ''' </summary>
    ''' <param name="dDateNextDeprec">zero-based index segment value</param>
    ''' <remarks>This function needed only if an overloaded call to FindXXX is NOT used</remarks>
    Public Sub SearchByKey3(ByVal dDateNextDeprec As Integer) Implements IMTAFADSP.SearchByKey3
        ' This only primes Key3 with dDateNextDeprec. No result is returned and tbRecord is
        ' not refreshed until a find runs.
        boDb.btFindKey3(dDateNextDeprec)
    End Sub

    ''' <summary>
    ''' Conducts a search in the 'Key3' index
    ''' </summary>
    Public Sub SearchByDateNextDeprec(ByVal dDateNextDeprec As Integer) Implements IMTAFADSP.SearchByDateNextDeprec
        ' Same call as SearchByKey3. A find must follow before the fields show a matching
        ' record.
        boDb.btFindKey3(dDateNextDeprec)
    End Sub

    ''' <summary>
    ''' Populates the 'Key3' search values from the current record
    ''' </summary>
    Public Sub PopulateKey3() Implements IMTAFADSP.PopulateKey3
        'Any change here should be reflected in both PopulateKey3 AND SearchByKey3()
        boDb.btPopulateKey3()

    End Sub
    ''' <summary>
    ''' Primes the Access object to conduct a find based on the values in 'Key4' index
    ''' </summary>
    ''' <param name="sAssetNumber">zero-based index segment value</param>
    ''' <remarks>This function needed only if an overloaded call to FindXXX is NOT used</remarks>
    Public Sub SearchByKey4(ByVal sAssetNumber As String) Implements IMTAFADSP.SearchByKey4
        ' This only primes Key4 with sAssetNumber. No result is returned and tbRecord is not
        ' refreshed until a find runs.
        boDb.btFindKey4(sAssetNumber)
    End Sub
    ''' <summary>
    ''' Conducts a search in the 'Key4' index
    ''' </summary>
    ''' <remarks>Created 25/04/2006</remarks>
    Public Sub SearchByAssetNumber(ByVal sAssetNumber As String) Implements IMTAFADSP.SearchByAssetNumber
        ' Same call as SearchByKey4. A find must follow before the fields show a matching
        ' record.
        boDb.btFindKey4(sAssetNumber)
    End Sub
    ''' <summary>
    ''' Populates the 'Key4' search values from the current record
    ''' </summary>
    Public Sub PopulateKey4() Implements IMTAFADSP.PopulateKey4
        'Any change here should be reflected in both PopulateKey4 AND SearchByKey4()
        boDb.btPopulateKey4()

    End Sub
#End Region
#Region "Find Methods - VB clients only"
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADSP.FindLessOrEqual
        FindLessOrEqual = boDb.FindLessOrEqual(LockType)
        ' The buffer is fetched again after the call whether or not the find succeeded, so the
        ' properties always read what the file object holds afterwards. After a False result
        ' that is not a matched record, so check the return value before using any field.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFADSP)
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADSP.FindLessThan
        FindLessThan = boDb.FindLessThan(LockType)
        ' Refresh the record after the move even when it failed, then test the result before
        ' reading fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFADSP)
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADSP.FindLast
        FindLast = boDb.FindLast(LockType)
        ' Refresh the record after the move even when it failed, then test the result before
        ' reading fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFADSP)
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADSP.FindPrevious
        FindPrevious = boDb.FindPrevious(LockType)
        ' Refresh the record after the move even when it failed, then test the result before
        ' reading fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFADSP)
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADSP.FindExact
        FindExact = boDb.FindExact(LockType)
        ' Refresh the record after the move even when it failed, then test the result before
        ' reading fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFADSP)
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADSP.FindNext
        FindNext = boDb.FindNext(LockType)
        ' Refresh the record after the move even when it failed, then test the result before
        ' reading fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFADSP)
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADSP.FindFirst
        FindFirst = boDb.FindFirst(LockType)
        ' Refresh the record after the move even when it failed, then test the result before
        ' reading fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFADSP)
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADSP.FindNearest
        FindNearest = boDb.FindNearest(LockType)
        ' Refresh the record after the move even when it failed, then test the result before
        ' reading fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFADSP)
    End Function
#End Region

#Region "Write methods"
    ''' <summary>
    ''' Updates the current MTAFADSP record in the database
    ''' </summary>
    ''' <returns>True if the Update succeeded.</returns>
    ''' <remarks>
    ''' Transaction locking issues should be managed outside this class.
    ''' If the Update fails, then raw error information may be extracted from 
    ''' GetLastError() and interpreted by your calling code.
    ''' </remarks>
    Public Function Update() As Boolean Implements IMTAFADSP.Update
        ' No buffer is passed here. The update uses the file object's own buffer, the one
        ' tbRecord was last fetched from by the constructor, a find or an insert.
        Update = boDb.Update
    End Function

    ''' <summary>
    ''' Insert the current MTAFADSP record into the database
    ''' </summary>
    ''' <returns>True if the insert succeeded; False otherwise.</returns>
    ''' <remarks>
    ''' Transaction locking issues should be managed outside this class.
    ''' NOTE: If the insert is in a batch of commands, then the btrieve 
    ''' insert will depend on the key configuration of the MTAFADSP file.
    '''	The logic it employs is:
    '''		- if there are no unique keys, the record will be unconditionally added to the file;
    '''		- if there are unique keys, then the record will not be stored if the record to be
    '''			inserted has the same key value as an existing record.
    '''	<see cref="GetLastError" /> may be used to access the raw btrieve code.
    ''' </remarks>
    Public Function Insert() As Boolean Implements IMTAFADSP.Insert
        ' Insert writes this object's own fields. It passes itself as the source, so its
        ' record becomes the buffer and is then re-fetched.
        Insert = Me.InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' Inserts a record into the table
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAFADSP) As Boolean Implements IMTAFADSP.InsertFromSimilarTable
        ' Setting the buffer must come first. Insert takes no record argument and writes
        ' whatever buffer the file object holds at that moment, here the record taken from
        ' Table.
        boDb.btSetBuffer(Table.tbRecord.Clone())
        InsertFromSimilarTable = boDb.Insert()
        ' Re-fetched after the insert, successful or not, so from here on this object's
        ' properties read the file object's buffer rather than the record that was set before
        ' the call.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFADSP)
    End Function

    ''' <summary>
    ''' Deletes the current MTAFADSP record from the database
    ''' </summary>
    ''' <returns>True if the Zap succeeded; False otherwise.</returns>
    ''' <remarks>
    ''' Transaction locking issues should be managed outside this class.
    ''' NOTE: The delete action does not remove the physical space occupied by the deleted record,
    ''' but this space will be subsequently re-used if an Insert action is used.
    '''	<see cref="GetLastError" /> may be used to access the raw btrieve code.
    ''' </remarks>
    Public Function Zap() As Boolean Implements IMTAFADSP.Zap
        ' Zap takes no key or record, so which record goes depends only on the file object's
        ' state after the last find. Run a find that returned True first.
        Zap = boDb.Zap()
    End Function
#End Region

#End Region
End Class
#End Region
#Region "Data object class: MTAFART"
''' <summary>
''' Provides access to the DRANOVAN.NET table dbo.TAFART
''' </summary>
Public Class MTAFART
    Implements IMTAFART

#Region "Data context: btrieve file object"
    ''' <summary>
    ''' One file object per instance, created in the constructor. Every operation on the journal
    ''' table goes through it.
    ''' </summary>
    Private boDb As TASPROXYBPEUDLib.BTAFART
    ''' <summary>
    ''' Friend so that InsertFromSimilarTable can read another instance's record. It is replaced
    ''' after every find and insert, so do not keep a reference to it across those calls.
    ''' </summary>
    Friend tbRecord As TASPROXYBPEUDLib.TAFART
#End Region

#Region "Construction"
    ''' <summary>
    ''' Creates a new Business Object
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Try
            boDb = New TASPROXYBPEUDLib.BTAFART
            ' Fetched once so the properties work before any find. Finds and inserts fetch it
            ' again.
            tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFART)
        Catch excep As Exception
            Throw excep
        End Try
    End Sub
#End Region

#Region "Exposed Record Fields"
    ''' <summary>
    ''' Gets and Sets lUniqueID [TAFART.uniqueid]
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTAFART.lUniqueID
        Get
            lUniqueID = tbRecord.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            tbRecord.lUniqueID = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets lAssetID [TAFART.aa]
    ''' </summary>
    Public Property lAssetID() As Integer Implements IMTAFART.lAssetID
        Get
            lAssetID = tbRecord.lAssetID
        End Get
        Set(ByVal Value As Integer)
            tbRecord.lAssetID = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sJnlDesc [TAFART.ab]
    ''' </summary>
    Public Property sJnlDesc() As String Implements IMTAFART.sJnlDesc
        Get
            sJnlDesc = tbRecord.sJnlDesc
        End Get
        Set(ByVal Value As String)
            tbRecord.sJnlDesc = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets lBatch [TAFART.ac]
    ''' </summary>
    Public Property lBatch() As Integer Implements IMTAFART.lBatch
        Get
            lBatch = tbRecord.lBatch
        End Get
        Set(ByVal Value As Integer)
            tbRecord.lBatch = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets cJnlAMT [TAFART.ad]
    ''' </summary>
    Public Property cJnlAMT() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAFART.cJnlAMT
        Get
            ' Crosses COM as a CURRENCY: a 64-bit integer scaled by 10,000, four decimal
            ' places, about ±922 trillion. For example, 250.75 travels as 2507500.
            cJnlAMT = CDec(tbRecord.cJnlAMT)
        End Get
        Set(ByVal Value As Decimal)
            tbRecord.cJnlAMT = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets dBatchDate [TAFART.ae]
    ''' </summary>
    Public Property dBatchDate() As Integer Implements IMTAFART.dBatchDate
        Get
            dBatchDate = tbRecord.dBatchDate
        End Get
        Set(ByVal Value As Integer)
            tbRecord.dBatchDate = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets lJnlType [TAFART.af]
    ''' </summary>
    Public Property lJnlType() As Integer Implements IMTAFART.lJnlType
        Get
            lJnlType = tbRecord.lJnlType
        End Get
        Set(ByVal Value As Integer)
            tbRecord.lJnlType = Value
        End Set
    End Property

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Checks that the length of Record structures in VB matches that in Rapid Recorder
    ''' </summary>
    ''' <returns>True indicates a match - all OK</returns>
    ''' <remarks>This function must match a similar function in Rapid Recorder</remarks>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAFART.RecordLengthIsValid
        ' The second = is a comparison. The result is True only when the file object's length
        ' equals the record structure's length.
        RecordLengthIsValid = boDb.Length = tbRecord.sLength()
    End Function

    ''' <summary>
    ''' Read this straight after a find or write method returns False.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTAFART.GetLastError
        GetLastError = boDb.GetLastError()
    End Function

    Public Function Clone() As IMTAFART Implements IMTAFART.Clone
        Dim clonerecord As New MTAFART
        clonerecord.tbRecord.UserID.CopyFrom(Me.tbRecord.UserID)
        Clone = clonerecord
    End Function

    ''' <summary>
    ''' Computed from the record this object currently holds, so call it after the find or
    ''' insert that loaded it.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAFART.CRC
        CRC = tbRecord.CRC()
    End Function
#End Region

#Region "Business Object Pass-Through Methods"
#Region "Retrieve Data"
    ''' <summary>
    ''' Retrieves the data table name
    ''' </summary>
    ''' <remarks>Required when passing the object through remoting</remarks>
    Public ReadOnly Property TableName() As String Implements IMTAFART.TableName
        Get
            TableName = boDb.TableName
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the number of physical rows in the table.
    ''' </summary>
    ''' <remarks>
    ''' Note that a table contains a Top-Of-File and an End-Of-File; thus the minimum Count value will be 2.
    ''' </remarks>
    Public ReadOnly Property Count() As Integer Implements IMTAFART.Count
        Get
            Count = boDb.Count
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the physical length of the table record structure
    ''' </summary>
    Public ReadOnly Property Length() As Integer Implements IMTAFART.Length
        Get
            Length = boDb.Length()
        End Get
    End Property

    ''' <summary>
    ''' Re-indexes the tbRecord
    ''' </summary>
    ''' <remarks>
    ''' This function will 'pack' the table, removing any deleted records.
    ''' It will remove any imbalances in the contained indexes, 
    ''' and will optimise the physical structure for subsequent data seeking.
    ''' The 'packing' action also invalidates the physical record address (RA), 
    ''' which is critical to some business logic (other index functions may use the RA) 
    ''' so may affect the operation of your calling routines.
    ''' </remarks>
    Public Function ReIndex() As Boolean Implements IMTAFART.ReIndex
        ReIndex = boDb.ReIndex()
    End Function

#End Region

#Region "File Connection - VB/DLL Only"
    ''' <summary>
    ''' Opens the table in non-transactional mode
    ''' </summary>
    ''' <param name="DataPath">Location of the .DBD file which defines the source table</param>
    ''' <param name="FileName">Name of the source table</param>
    ''' <param name="OpenMode">Opening mode as defined in pvbTypes.btrOpen</param>
    ''' <param name="TrxID">Transaction ID in which to have the file opened (only in DLL use)</param>
    ''' <remarks>Using serviced components, TxxxID will default to pvbTypes.eTrxNone </remarks>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", _
                         Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                         Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAFART.Open
        Open = boDb.btOpen(DataPath, FileName, OpenMode, TrxID)
    End Function

    ''' <summary>
    ''' Closes the table
    ''' </summary>
    Public Function Close() As Boolean Implements IMTAFART.Close
        Close = boDb.Close()
    End Function
#End Region

#Region "Index methods"
    ''' <summary>
    ''' Primes the Access object to conduct a find based on the values in 'Key0' index
    ''' </summary>
    ''' <param name="lUniqueID">zero-based index segment value</param>
    ''' <remarks>This function needed only if an overloaded call to FindXXX is NOT used</remarks>
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTAFART.SearchByKey0
        ' This only primes Key0. Nothing is returned and tbRecord is not refreshed until a
        ' find runs.
        boDb.btFindKey0(lUniqueID)
    End Sub

    ''' <summary>
    ''' Conducts a search in the 'Key0' index (Returns current record, does not return success or failure)
    ''' </summary>
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTAFART.SearchByUniqueID
        ' Same call as SearchByKey0. A find must follow before the fields show a match.
        boDb.btFindKey0(lUniqueID)
    End Sub

    ''' <summary>
    ''' Populates the 'Key0' search values from the current record
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAFART.PopulateKey0
        'Any change here should be reflected in both PopulateKey0 AND SearchByKey0()
        boDb.btPopulateKey0()
    End Sub

    ''' <summary>
    ''' Primes the Access object to conduct a find based on the values in 'Key1' index
    ''' </summary>
    ''' <param name="lAssetID">zero-based index segment value</param>
    ''' <remarks>This function needed only if an overloaded call to FindXXX is NOT used</remarks>
    Public Sub SearchByKey1(ByVal lAssetID As Integer) Implements IMTAFART.SearchByKey1
        ' This only primes Key1 with lAssetID. Nothing is returned and tbRecord is not
        ' refreshed until a find runs.
        boDb.btFindKey1(lAssetID)
    End Sub

    ''' <summary>
    ''' Conducts a search in the 'Key1' index
    ''' </summary>
    Public Sub SearchByAssetID(ByVal lAssetID As Integer) Implements IMTAFART.SearchByAssetID
        ' Same call as SearchByKey1. A find must follow before the fields show a match.
        boDb.btFindKey1(lAssetID)
    End Sub

    ''' <summary>
    ''' Populates the 'Key1' search values from the current record
    ''' </summary>
    Public Sub PopulateKey1() Implements IMTAFART.PopulateKey1
        'Any change here should be reflected in both PopulateKey1 AND SearchByKey1()
        boDb.btPopulateKey1()

    End Sub
#End Region

#Region "Find Methods - VB clients only"
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFART.FindLessOrEqual
        FindLessOrEqual = boDb.FindLessOrEqual(LockType)
        ' The buffer is fetched again whether or not the find succeeded, so after a False
        ' result the journal fields are not a matched entry. Check the return value first.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFART)
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFART.FindLessThan
        FindLessThan = boDb.FindLessThan(LockType)
        ' Refresh after the move even when it failed, and test the result before reading
        ' fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFART)
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFART.FindLast
        FindLast = boDb.FindLast(LockType)
        ' Refresh after the move even when it failed, and test the result before reading
        ' fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFART)
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFART.FindPrevious
        FindPrevious = boDb.FindPrevious(LockType)
        ' Refresh after the move even when it failed, and test the result before reading
        ' fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFART)
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFART.FindExact
        FindExact = boDb.FindExact(LockType)
        ' Refresh after the move even when it failed, and test the result before reading
        ' fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFART)
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFART.FindNext
        FindNext = boDb.FindNext(LockType)
        ' Refresh after the move even when it failed, and test the result before reading
        ' fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFART)
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFART.FindFirst
        FindFirst = boDb.FindFirst(LockType)
        ' Refresh after the move even when it failed, and test the result before reading
        ' fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFART)
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFART.FindNearest
        FindNearest = boDb.FindNearest(LockType)
        ' Refresh after the move even when it failed, and test the result before reading
        ' fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFART)
    End Function
#End Region

#Region "Write methods"
    ''' <summary>
    ''' Updates the current MTAFART record in the database
    ''' </summary>
    ''' <returns>True if the Update succeeded.</returns>
    ''' <remarks>
    ''' Transaction locking issues should be managed outside this class.
    ''' If the Update fails, then raw error information may be extracted from 
    ''' GetLastError() and interpreted by your calling code.
    ''' </remarks>
    Public Function Update() As Boolean Implements IMTAFART.Update
        ' No buffer is passed. The update uses the file object's buffer, which tbRecord was
        ' last fetched from by the constructor, a find or an insert.
        Update = boDb.Update
    End Function

    ''' <summary>
    ''' Insert the current MTAFART record into the database
    ''' </summary>
    ''' <returns>True if the insert succeeded; False otherwise.</returns>
    ''' <remarks>
    ''' Transaction locking issues should be managed outside this class.
    ''' NOTE: If the insert is in a batch of commands, then the btrieve 
    ''' insert will depend on the key configuration of the MTAFART file.
    '''	The logic it employs is:
    '''		- if there are no unique keys, the record will be unconditionally added to the file;
    '''		- if there are unique keys, then the record will not be stored if the record to be
    '''			inserted has the same key value as an existing record.
    '''	<see cref="GetLastError" /> may be used to access the raw btrieve code.
    ''' </remarks>
    Public Function Insert() As Boolean Implements IMTAFART.Insert
        ' Passes itself as the source, so the entry inserted is this object's own fields.
        Insert = Me.InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' Inserts a record into the table
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAFART) As Boolean Implements IMTAFART.InsertFromSimilarTable
        ' The buffer must be set before Insert, which takes no record argument and writes
        ' whatever the file object holds, here Table's record.
        boDb.btSetBuffer(Table.tbRecord.Clone())
        InsertFromSimilarTable = boDb.Insert()
        ' Re-fetched after the insert, successful or not, so this object's properties then
        ' read the file object's buffer rather than the record set before the call.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFART)
    End Function

    ''' <summary>
    ''' Deletes the current MTAFART record from the database
    ''' </summary>
    ''' <returns>True if the Zap succeeded; False otherwise.</returns>
    ''' <remarks>
    ''' Transaction locking issues should be managed outside this class.
    ''' NOTE: The delete action does not remove the physical space occupied by the deleted record,
    ''' but this space will be subsequently re-used if an Insert action is used.
    '''	<see cref="GetLastError" /> may be used to access the raw btrieve code.
    ''' </remarks>
    Public Function Zap() As Boolean Implements IMTAFART.Zap
        ' Zap takes no argument, so the entry removed depends on the file object's state after
        ' the last find. Run a find that returned True first.
        Zap = boDb.Zap()
    End Function
#End Region

#End Region
End Class
#End Region
#Region "Data object class: MTAFCAUD"
''' <summary>
''' Provides access to the DRANOVAN.NET table dbo.TAFCAUD
''' </summary>
Public Class MTAFCAUD
    Implements IMTAFCAUD

#Region "Data context: btrieve file object"
    ''' <summary>
    ''' One file object per instance, created in the constructor. Every operation on the audit
    ''' table goes through it.
    ''' </summary>
    Private boDb As TASPROXYBPEUDLib.BTAFCAUD
    ''' <summary>
    ''' Friend so that InsertFromSimilarTable can read another instance's record. It is replaced
    ''' after every find and insert, so do not keep a reference to it across those calls.
    ''' </summary>
    Friend tbRecord As TASPROXYBPEUDLib.TAFCAUD
#End Region

#Region "Construction"
    ''' <summary>
    ''' Creates a new Business Object
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Try
            boDb = New TASPROXYBPEUDLib.BTAFCAUD
            ' Fetched once so the properties work before any find. Finds and inserts fetch it
            ' again.
            tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFCAUD)
        Catch excep As Exception
            Throw excep
        End Try
    End Sub
#End Region

#Region "Exposed Record Fields"
    ''' <summary>
    ''' Gets and Sets sCode [TAFCAUD.aa]
    ''' </summary>
    Public Property sCode() As String Implements IMTAFCAUD.sCode
        Get
            sCode = tbRecord.sCode
        End Get
        Set(ByVal Value As String)
            tbRecord.sCode = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sSource [TAFCAUD.ab]
    ''' </summary>
    Public Property sSource() As String Implements IMTAFCAUD.sSource
        Get
            sSource = tbRecord.sSource
        End Get
        Set(ByVal Value As String)
            tbRecord.sSource = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets dblOldBaseRate [TAFCAUD.ac]
    ''' </summary>
    Public Property dblOldBaseRate() As Double Implements IMTAFCAUD.dblOldBaseRate
        Get
            dblOldBaseRate = tbRecord.dblOldBaseRate
        End Get
        Set(ByVal Value As Double)
            tbRecord.dblOldBaseRate = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets dblNewBaseRate [TAFCAUD.ad]
    ''' </summary>
    Public Property dblNewBaseRate() As Double Implements IMTAFCAUD.dblNewBaseRate
        Get
            dblNewBaseRate = tbRecord.dblNewBaseRate
        End Get
        Set(ByVal Value As Double)
            tbRecord.dblNewBaseRate = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets dblOldEuroRate [TAFCAUD.ae]
    ''' </summary>
    Public Property dblOldEuroRate() As Double Implements IMTAFCAUD.dblOldEuroRate
        Get
            dblOldEuroRate = tbRecord.dblOldEuroRate
        End Get
        Set(ByVal Value As Double)
            tbRecord.dblOldEuroRate = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets dblNewEuroRate [TAFCAUD.af]
    ''' </summary>
    Public Property dblNewEuroRate() As Double Implements IMTAFCAUD.dblNewEuroRate
        Get
            dblNewEuroRate = tbRecord.dblNewEuroRate
        End Get
        Set(ByVal Value As Double)
            tbRecord.dblNewEuroRate = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets dtDateTimeChanged [TAFCAUD.ag]
    ''' </summary>
    Public Property dtDateTimeChanged() As Double Implements IMTAFCAUD.dtDateTimeChanged
        Get
            dtDateTimeChanged = tbRecord.dtDateTimeChanged
        End Get
        Set(ByVal Value As Double)
            tbRecord.dtDateTimeChanged = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sWho [TAFCAUD.ah]
    ''' </summary>
    Public Property sWho() As String Implements IMTAFCAUD.sWho
        Get
            sWho = tbRecord.sWho
        End Get
        Set(ByVal Value As String)
            tbRecord.sWho = Value
        End Set
    End Property

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Checks that the length of Record structures in VB matches that in Rapid Recorder
    ''' </summary>
    ''' <returns>True indicates a match - all OK</returns>
    ''' <remarks>This function must match a similar function in Rapid Recorder</remarks>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAFCAUD.RecordLengthIsValid
        ' The brackets only group the comparison. The result is True only when the file
        ' object's length equals the record structure's length.
        RecordLengthIsValid = (boDb.Length = tbRecord.sLength())
    End Function

    ''' <summary>
    ''' Read this straight after a find or write method returns False.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTAFCAUD.GetLastError
        GetLastError = boDb.GetLastError()
    End Function

    Public Function Clone() As IMTAFCAUD Implements IMTAFCAUD.Clone
        Dim clonerecord As New MTAFCAUD
        clonerecord.tbRecord.UserID.CopyFrom(Me.tbRecord.UserID)
        Clone = clonerecord
    End Function

    ''' <summary>
    ''' Computed from the record this object currently holds, so call it after the find or
    ''' insert that loaded it.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAFCAUD.CRC
        CRC = tbRecord.CRC()
    End Function
#End Region

#Region "Business Object Pass-Through Methods"
#Region "Retrieve Data"
    ''' <summary>
    ''' Retrieves the data table name
    ''' </summary>
    ''' <remarks>Required when passing the object through remoting</remarks>
    Public ReadOnly Property TableName() As String Implements IMTAFCAUD.TableName
        Get
            TableName = boDb.TableName
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the number of physical rows in the table.
    ''' </summary>
    ''' <remarks>
    ''' Note that a table contains a Top-Of-File and an End-Of-File; thus the minimum Count value will be 2.
    ''' </remarks>
    Public ReadOnly Property Count() As Integer Implements IMTAFCAUD.Count
        Get
            Count = boDb.Count
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the physical length of the table record structure
    ''' </summary>
    Public ReadOnly Property Length() As Integer Implements IMTAFCAUD.Length
        Get
            Length = boDb.Length()
        End Get
    End Property

    ''' <summary>
    ''' Re-indexes the tbRecord
    ''' </summary>
    ''' <remarks>
    ''' This function will 'pack' the table, removing any deleted records.
    ''' It will remove any imbalances in the contained indexes, 
    ''' and will optimise the physical structure for subsequent data seeking.
    ''' The 'packing' action also invalidates the physical record address (RA), 
    ''' which is critical to some business logic (other index functions may use the RA) 
    ''' so may affect the operation of your calling routines.
    ''' </remarks>
    Public Function ReIndex() As Boolean Implements IMTAFCAUD.ReIndex
        ReIndex = boDb.ReIndex()
    End Function

#End Region

#Region "File Connection - VB/DLL Only"
    ''' <summary>
    ''' Opens the table in non-transactional mode
    ''' </summary>
    ''' <param name="DataPath">Location of the .DBD file which defines the source table</param>
    ''' <param name="FileName">Name of the source table</param>
    ''' <param name="OpenMode">Opening mode as defined in pvbTypes.btrOpen</param>
    ''' <param name="TrxID">Transaction ID in which to have the file opened (only in DLL use)</param>
    ''' <remarks>Using serviced components, TxxxID will default to pvbTypes.eTrxNone </remarks>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", _
                         Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                         Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAFCAUD.Open
        Open = boDb.btOpen(DataPath, FileName, OpenMode, TrxID)
    End Function

    ''' <summary>
    ''' Closes the table
    ''' </summary>
    Public Function Close() As Boolean Implements IMTAFCAUD.Close
        Close = boDb.Close()
    End Function
#End Region

#Region "Index methods"
    ''' <summary>
    ''' Primes the Access object to conduct a find based on the values in 'Key0' index
    ''' </summary>
    ''' <param name="sCode">zero-based index segment value</param>
    ''' <remarks>This function needed only if an overloaded call to FindXXX is NOT used</remarks>
    Public Sub SearchByKey0(ByVal sCode As String, ByVal dtDateTimeChanged As Double) Implements IMTAFCAUD.SearchByKey0
        ' Key0 has two segments, passed in this order: sCode, then dtDateTimeChanged.
        ' PopulateKey0 must fill the same two. This only primes the key, so nothing is
        ' returned and tbRecord is not refreshed until a find runs.
        boDb.btFindKey0(sCode, dtDateTimeChanged)
    End Sub

    ''' <summary>
    ''' Conducts a search in the 'Key0' index
    ''' </summary>
    Public Sub SearchByCodetDateTimeChanged(ByVal sCode As String, ByVal dtDateTimeChanged As Double) Implements IMTAFCAUD.SearchByCodetDateTimeChanged
        ' Same two-segment call as SearchByKey0, with the same order of arguments. A find must
        ' follow before the fields show a match.
        boDb.btFindKey0(sCode, dtDateTimeChanged)
    End Sub

    ''' <summary>
    ''' Populates the 'Key0' search values from the current record
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAFCAUD.PopulateKey0
        'Any change here should be reflected in both PopulateKey0 AND SearchByKey0()
        boDb.btPopulateKey0()

    End Sub

#End Region

#Region "Find Methods - VB clients only"
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCAUD.FindLessOrEqual
        FindLessOrEqual = boDb.FindLessOrEqual(LockType)
        ' The buffer is fetched again whether or not the find succeeded, so after a False
        ' result the audit fields are not a matched entry. Check the return value first.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFCAUD)
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCAUD.FindLessThan
        FindLessThan = boDb.FindLessThan(LockType)
        ' Refresh after the move even when it failed, and test the result before reading
        ' fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFCAUD)
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCAUD.FindLast
        FindLast = boDb.FindLast(LockType)
        ' Refresh after the move even when it failed, and test the result before reading
        ' fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFCAUD)
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCAUD.FindPrevious
        FindPrevious = boDb.FindPrevious(LockType)
        ' Refresh after the move even when it failed, and test the result before reading
        ' fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFCAUD)
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCAUD.FindExact
        FindExact = boDb.FindExact(LockType)
        ' Refresh after the move even when it failed, and test the result before reading
        ' fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFCAUD)
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCAUD.FindNext
        FindNext = boDb.FindNext(LockType)
        ' Refresh after the move even when it failed, and test the result before reading
        ' fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFCAUD)
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCAUD.FindFirst
        FindFirst = boDb.FindFirst(LockType)
        ' Refresh after the move even when it failed, and test the result before reading
        ' fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFCAUD)
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCAUD.FindNearest
        FindNearest = boDb.FindNearest(LockType)
        ' Refresh after the move even when it failed, and test the result before reading
        ' fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFCAUD)
    End Function
#End Region

#Region "Write methods"
    ''' <summary>
    ''' Updates the current MTAFCAUD record in the database
    ''' </summary>
    ''' <returns>True if the Update succeeded.</returns>
    ''' <remarks>
    ''' Transaction locking issues should be managed outside this class.
    ''' If the Update fails, then raw error information may be extracted from 
    ''' GetLastError() and interpreted by your calling code.
    ''' </remarks>
    Public Function Update() As Boolean Implements IMTAFCAUD.Update
        ' No buffer is passed. The update uses the file object's buffer, which tbRecord was
        ' last fetched from by the constructor, a find or an insert.
        Update = boDb.Update
    End Function

    ''' <summary>
    ''' Insert the current MTAFCAUD record into the database
    ''' </summary>
    ''' <returns>True if the insert succeeded; False otherwise.</returns>
    ''' <remarks>
    ''' Transaction locking issues should be managed outside this class.
    ''' NOTE: If the insert is in a batch of commands, then the btrieve 
    ''' insert will depend on the key configuration of the MTAFCAUD file.
    '''	The logic it employs is:
    '''		- if there are no unique keys, the record will be unconditionally added to the file;
    '''		- if there are unique keys, then the record will not be stored if the record to be
    '''			inserted has the same key value as an existing record.
    '''	<see cref="GetLastError" /> may be used to access the raw btrieve code.
    ''' </remarks>
    Public Function Insert() As Boolean Implements IMTAFCAUD.Insert
        ' Passes itself as the source, so the audit entry inserted is this object's own
        ' fields.
        Insert = Me.InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' Inserts a record into the table
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAFCAUD) As Boolean Implements IMTAFCAUD.InsertFromSimilarTable
        ' The buffer must be set before Insert, which takes no record argument and writes
        ' whatever the file object holds, here Table's record.
        boDb.btSetBuffer(Table.tbRecord.Clone())
        InsertFromSimilarTable = boDb.Insert()
        ' Re-fetched after the insert, successful or not, so this object's properties then
        ' read the file object's buffer rather than the record set before the call.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFCAUD)
    End Function

    ''' <summary>
    ''' Deletes the current MTAFCAUD record from the database
    ''' </summary>
    ''' <returns>True if the Zap succeeded; False otherwise.</returns>
    ''' <remarks>
    ''' Transaction locking issues should be managed outside this class.
    ''' NOTE: The delete action does not remove the physical space occupied by the deleted record,
    ''' but this space will be subsequently re-used if an Insert action is used.
    '''	<see cref="GetLastError" /> may be used to access the raw btrieve code.
    ''' </remarks>
    Public Function Zap() As Boolean Implements IMTAFCAUD.Zap
        ' Zap takes no argument, so the entry removed depends on the file object's state after
        ' the last find. Run a find that returned True first.
        Zap = boDb.Zap()
    End Function
#End Region

#End Region
End Class
#End Region
#Region "Data object class: MTAFCINF"
''' <summary>
''' Provides access to the DRANOVAN.NET table dbo.TAFCINF
''' </summary>
Public Class MTAFCINF
    Implements IMTAFCINF

#Region "Data context: btrieve file object"
    ''' <summary>
    ''' One file object per instance, created in the constructor. Every operation on the
    ''' settings table goes through it.
    ''' </summary>
    Private boDb As TASPROXYBPEUDLib.BTAFCINF
    ''' <summary>
    ''' Friend so that InsertFromSimilarTable can read another instance's record. It is replaced
    ''' after every find and insert, so do not keep a reference to it across those calls.
    ''' </summary>
    Friend tbRecord As TASPROXYBPEUDLib.TAFCINF
#End Region

#Region "Construction"
    ''' <summary>
    ''' Creates a new Business Object
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Try
            boDb = New TASPROXYBPEUDLib.BTAFCINF
            ' Fetched once so the properties work before any find. Finds and inserts fetch it
            ' again.
            tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFCINF)
        Catch excep As Exception
            Throw excep
        End Try
    End Sub
#End Region

#Region "Exposed Record Fields"
    ''' <summary>
    ''' Gets and Sets sKey [TAFCINF.aa]
    ''' </summary>
    Public Property sKey() As String Implements IMTAFCINF.sKey
        Get
            sKey = tbRecord.sKey
        End Get
        Set(ByVal Value As String)
            tbRecord.sKey = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sBaseCurrency [TAFCINF.ab]
    ''' </summary>
    Public Property sBaseCurrency() As String Implements IMTAFCINF.sBaseCurrency
        Get
            sBaseCurrency = tbRecord.sBaseCurrency
        End Get
        Set(ByVal Value As String)
            tbRecord.sBaseCurrency = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sUseTriangulation [TAFCINF.ac]
    ''' </summary>
    Public Property sUseTriangulation() As String Implements IMTAFCINF.sUseTriangulation
        Get
            sUseTriangulation = tbRecord.sUseTriangulation
        End Get
        Set(ByVal Value As String)
            tbRecord.sUseTriangulation = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sBaseLocked [TAFCINF.ad]
    ''' </summary>
    Public Property sBaseLocked() As String Implements IMTAFCINF.sBaseLocked
        Get
            sBaseLocked = tbRecord.sBaseLocked
        End Get
        Set(ByVal Value As String)
            tbRecord.sBaseLocked = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sSecCurrency [TAFCINF.ae]
    ''' </summary>
    Public Property sSecCurrency() As String Implements IMTAFCINF.sSecCurrency
        Get
            sSecCurrency = tbRecord.sSecCurrency
        End Get
        Set(ByVal Value As String)
            tbRecord.sSecCurrency = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sPrintCurrencyName [TAFCINF.af]
    ''' </summary>
    Public Property sPrintCurrencyName() As String Implements IMTAFCINF.sPrintCurrencyName
        Get
            sPrintCurrencyName = tbRecord.sPrintCurrencyName
        End Get
        Set(ByVal Value As String)
            tbRecord.sPrintCurrencyName = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sPrintCurrencyMessage [TAFCINF.ag]
    ''' </summary>
    Public Property sPrintCurrencyMessage() As String Implements IMTAFCINF.sPrintCurrencyMessage
        Get
            sPrintCurrencyMessage = tbRecord.sPrintCurrencyMessage
        End Get
        Set(ByVal Value As String)
            tbRecord.sPrintCurrencyMessage = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and Sets sUnused [TAFCINF.ah]
    ''' </summary>
    Public Property sUnused() As String Implements IMTAFCINF.sUnused
        Get
            sUnused = tbRecord.sUnused
        End Get
        Set(ByVal Value As String)
            tbRecord.sUnused = Value
        End Set
    End Property

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Checks that the length of Record structures in VB matches that in Rapid Recorder
    ''' </summary>
    ''' <returns>True indicates a match - all OK</returns>
    ''' <remarks>This function must match a similar function in Rapid Recorder</remarks>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAFCINF.RecordLengthIsValid
        ' The second = is a comparison. The result is True only when the file object's length
        ' equals the record structure's length.
        RecordLengthIsValid = boDb.Length = tbRecord.sLength()
    End Function

    ''' <summary>
    ''' Read this straight after a find or write method returns False.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTAFCINF.GetLastError
        GetLastError = boDb.GetLastError()
    End Function

    Public Function Clone() As IMTAFCINF Implements IMTAFCINF.Clone
        Dim clonerecord As New MTAFCINF
        clonerecord.tbRecord.UserID.CopyFrom(Me.tbRecord.UserID)
        Clone = clonerecord
    End Function

    ''' <summary>
    ''' Computed from the record this object currently holds, so call it after the find or
    ''' insert that loaded it.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAFCINF.CRC
        CRC = tbRecord.CRC()
    End Function
#End Region

#Region "Business Object Pass-Through Methods"
#Region "Retrieve Data"
    ''' <summary>
    ''' Retrieves the data table name
    ''' </summary>
    ''' <remarks>Required when passing the object through remoting</remarks>
    Public ReadOnly Property TableName() As String Implements IMTAFCINF.TableName
        Get
            TableName = boDb.TableName
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the number of physical rows in the table.
    ''' </summary>
    ''' <remarks>
    ''' Note that a table contains a Top-Of-File and an End-Of-File; thus the minimum Count value will be 2.
    ''' </remarks>
    Public ReadOnly Property Count() As Integer Implements IMTAFCINF.Count
        Get
            Count = boDb.Count
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the physical length of the table record structure
    ''' </summary>
    Public ReadOnly Property Length() As Integer Implements IMTAFCINF.Length
        Get
            Length = boDb.Length()
        End Get
    End Property

    ''' <summary>
    ''' Re-indexes the tbRecord
    ''' </summary>
    ''' <remarks>
    ''' This function will 'pack' the table, removing any deleted records.
    ''' It will remove any imbalances in the contained indexes, 
    ''' and will optimise the physical structure for subsequent data seeking.
    ''' The 'packing' action also invalidates the physical record address (RA), 
    ''' which is critical to some business logic (other index functions may use the RA) 
    ''' so may affect the operation of your calling routines.
    ''' </remarks>
    Public Function ReIndex() As Boolean Implements IMTAFCINF.ReIndex
        ReIndex = boDb.ReIndex()
    End Function

#End Region

#Region "File Connection - VB/DLL Only"
    ''' <summary>
    ''' Opens the table in non-transactional mode
    ''' </summary>
    ''' <param name="DataPath">Location of the .DBD file which defines the source table</param>
    ''' <param name="FileName">Name of the source table</param>
    ''' <param name="OpenMode">Opening mode as defined in pvbTypes.btrOpen</param>
    ''' <param name="TrxID">Transaction ID in which to have the file opened (only in DLL use)</param>
    ''' <remarks>Using serviced components, TxxxID will default to pvbTypes.eTrxNone </remarks>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", _
                         Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                         Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAFCINF.Open
        Open = boDb.btOpen(DataPath, FileName, OpenMode, TrxID)
    End Function

    ''' <summary>
    ''' Closes the table
    ''' </summary>
    Public Function Close() As Boolean Implements IMTAFCINF.Close
        Close = boDb.Close()
    End Function
#End Region

#Region "Index methods"
    ''' <summary>
    ''' Primes the Access object to conduct a find based on the values in 'Key0' index
    ''' </summary>
    ''' <param name="sKey">zero-based index segment value</param>
    ''' <remarks>This function needed only if an overloaded call to FindXXX is NOT used</remarks>
    Public Sub SearchByKey0(ByVal sKey As String) Implements IMTAFCINF.SearchByKey0
        ' This only primes Key0 with sKey. Nothing is returned and tbRecord is not refreshed
        ' until a find runs.
        boDb.btFindKey0(sKey)
    End Sub

    ''' <summary>
    ''' Conducts a search in the 'Unique' index
    ''' </summary>
    Public Sub SearchByKey(ByVal sKey As String) Implements IMTAFCINF.SearchByKey
        ' The summary names a 'Unique' index, but the call is btFindKey0, the same as
        ' SearchByKey0. It only primes the key, and a find must follow before the fields show
        ' a match.
        boDb.btFindKey0(sKey)
    End Sub

    ''' <summary>
    ''' Populates the 'Key0' search values from the current record
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAFCINF.PopulateKey0
        'Any change here should be reflected in both PopulateKey0 AND SearchByKey0()
        boDb.btPopulateKey0()
    End Sub

#End Region

#Region "Find Methods - VB clients only"
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCINF.FindLessOrEqual
        FindLessOrEqual = boDb.FindLessOrEqual(LockType)
        ' The buffer is fetched again whether or not the find succeeded, so after a False
        ' result the settings fields are not a matched record. Check the return value first.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFCINF)
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCINF.FindLessThan
        FindLessThan = boDb.FindLessThan(LockType)
        ' Refresh after the move even when it failed, and test the result before reading
        ' fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFCINF)
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCINF.FindLast
        FindLast = boDb.FindLast(LockType)
        ' Refresh after the move even when it failed, and test the result before reading
        ' fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFCINF)
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCINF.FindPrevious
        FindPrevious = boDb.FindPrevious(LockType)
        ' Refresh after the move even when it failed, and test the result before reading
        ' fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFCINF)
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCINF.FindExact
        FindExact = boDb.FindExact(LockType)
        ' Refresh after the move even when it failed, and test the result before reading
        ' fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFCINF)
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCINF.FindNext
        FindNext = boDb.FindNext(LockType)
        ' Refresh after the move even when it failed, and test the result before reading
        ' fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFCINF)
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCINF.FindFirst
        FindFirst = boDb.FindFirst(LockType)
        ' Refresh after the move even when it failed, and test the result before reading
        ' fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFCINF)
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFCINF.FindNearest
        FindNearest = boDb.FindNearest(LockType)
        ' Refresh after the move even when it failed, and test the result before reading
        ' fields.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFCINF)
    End Function
#End Region

#Region "Write methods"
    ''' <summary>
    ''' Updates the current MTAFCINF record in the database
    ''' </summary>
    ''' <returns>True if the Update succeeded.</returns>
    ''' <remarks>
    ''' Transaction locking issues should be managed outside this class.
    ''' If the Update fails, then raw error information may be extracted from 
    ''' GetLastError() and interpreted by your calling code.
    ''' </remarks>
    Public Function Update() As Boolean Implements IMTAFCINF.Update
        ' No buffer is passed. The update uses the file object's buffer, which tbRecord was
        ' last fetched from by the constructor, a find or an insert.
        Update = boDb.Update
    End Function

    ''' <summary>
    ''' Insert the current MTAFCINF record into the database
    ''' </summary>
    ''' <returns>True if the insert succeeded; False otherwise.</returns>
    ''' <remarks>
    ''' Transaction locking issues should be managed outside this class.
    ''' NOTE: If the insert is in a batch of commands, then the btrieve 
    ''' insert will depend on the key configuration of the MTAFCINF file.
    '''	The logic it employs is:
    '''		- if there are no unique keys, the record will be unconditionally added to the file;
    '''		- if there are unique keys, then the record will not be stored if the record to be
    '''			inserted has the same key value as an existing record.
    '''	<see cref="GetLastError" /> may be used to access the raw btrieve code.
    ''' </remarks>
    Public Function Insert() As Boolean Implements IMTAFCINF.Insert
        ' Passes itself as the source, so the settings record inserted is this object's own
        ' fields.
        Insert = Me.InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' Inserts a record into the table
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAFCINF) As Boolean Implements IMTAFCINF.InsertFromSimilarTable
        ' The buffer must be set before Insert, which takes no record argument and writes
        ' whatever the file object holds, here Table's record.
        boDb.btSetBuffer(Table.tbRecord.Clone())
        InsertFromSimilarTable = boDb.Insert()
        ' Re-fetched after the insert, successful or not, so this object's properties then
        ' read the file object's buffer rather than the record set before the call.
        tbRecord = CType(boDb.btGetBuffer(), TASPROXYBPEUDLib.TAFCINF)
    End Function

    ''' <summary>
    ''' Deletes the current MTAFCINF record from the database
    ''' </summary>
    ''' <returns>True if the Zap succeeded; False otherwise.</returns>
    ''' <remarks>
    ''' Transaction locking issues should be managed outside this class.
    ''' NOTE: The delete action does not remove the physical space occupied by the deleted record,
    ''' but this space will be subsequently re-used if an Insert action is used.
    '''	<see cref="GetLastError" /> may be used to access the raw btrieve code.
    ''' </remarks>
    Public Function Zap() As Boolean Implements IMTAFCINF.Zap
        ' Zap takes no argument, so the record removed depends on the file object's state
        ' after the last find. Run a find that returned True first.
        Zap = boDb.Zap()
    End Function
#End Region

#End Region
End Class
#End Region
