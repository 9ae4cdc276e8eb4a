Option Strict Off
Option Explicit On

Namespace TASPROXYBPEUDLib

''' <summary>
''' Engine base of the BTAFXXX engines: btGetBuffer and btSetBuffer give and take the record,
''' btFindKeyN sets key N and btPopulateKeyN sets it from the current record.
''' </summary>
Public MustInherit Class ProxyFile(Of R As {BtrieveRecord, New})
    Inherits BtrieveTable(Of R)

    ''' <summary>
    ''' Hands the table name and key definitions to BtrieveTable unchanged. Each key string is one
    ''' key, and a string such as "sCode,dtDateTimeChanged" lists that key's fields in order.
    ''' </summary>
    Protected Sub New(ByVal tableName As String, ByVal ParamArray keys As String())
        MyBase.New(tableName, keys)
    End Sub

    ''' <summary>
    ''' Returns the engine's buffer typed as the concrete record R, so callers can read fields such
    ''' as lUniqueID without a cast.
    ''' </summary>
    Public Function btGetBuffer() As R
        Return Buf
    End Function

    Public Sub btSetBuffer(ByVal record As R)
        ' Only hands the record over; nothing is written until Insert or Update.
        Buf = record
    End Sub

    ''' <summary>
    ''' Passes all four arguments straight to the base Open and returns its Boolean result
    ''' unchanged. If only DataPath is given, OpenMode defaults to btrOpen.Normal and TrxID to
    ''' eTrxIDs.eTrxNone.
    ''' </summary>
    Public Function btOpen(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
        Return Open(DataPath, FileName, OpenMode, TrxID)
    End Function

End Class

''' <summary>
''' Record base of the TAFXXX records; UserID is the record itself.
''' </summary>
Public MustInherit Class ProxyRecord
    Inherits BtrieveRecord

    ''' <summary>
    ''' Returns this same instance typed as BtrieveRecord rather than a copy, so a caller that
    ''' writes through UserID changes this record.
    ''' </summary>
    Public ReadOnly Property UserID() As BtrieveRecord
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Gives the base RecordLength as an Integer.
    ''' </summary>
    Public Function sLength() As Integer
        Return RecordLength
    End Function

End Class

''' <summary>
''' Engine of the MTAFADSP table.
''' </summary>
Public Class BTAFADSP
    Inherits ProxyFile(Of TAFADSP)

    Public Sub New()
        ' Five single-field keys, numbered 0 to 4 in this order: lUniqueID, sCode, lAssetCategory,
        ' dDateNextDeprec and sAssetNumber. Each btFindKeyN and btPopulateKeyN below uses the same
        ' number.
        MyBase.New("MTAFADSP", "lUniqueID", "sCode", "lAssetCategory", "dDateNextDeprec", "sAssetNumber")
    End Sub

    ''' <summary>
    ''' ParamArray gathers the arguments into an Object array for SetKey on key 0 (lUniqueID). For
    ''' example, btFindKey0(15) passes a one-element array holding 15. No type check happens here.
    ''' </summary>
    Public Sub btFindKey0(ByVal ParamArray values As Object())
        SetKey(0, values)
    End Sub

    ''' <summary>
    ''' Fills key 0 from the current buffer record instead of from passed values, so the buffer must
    ''' already hold the wanted lUniqueID.
    ''' </summary>
    Public Sub btPopulateKey0()
        PopulateKey(0)
    End Sub

    ''' <summary>
    ''' Key 1 is sCode; btFindKey1("A100") passes one String.
    ''' </summary>
    Public Sub btFindKey1(ByVal ParamArray values As Object())
        SetKey(1, values)
    End Sub

    ''' <summary>
    ''' Fills key 1 (sCode) from the buffer record.
    ''' </summary>
    Public Sub btPopulateKey1()
        PopulateKey(1)
    End Sub

    ''' <summary>
    ''' Key 2 is lAssetCategory.
    ''' </summary>
    Public Sub btFindKey2(ByVal ParamArray values As Object())
        SetKey(2, values)
    End Sub

    ''' <summary>
    ''' Fills key 2 (lAssetCategory) from the buffer record.
    ''' </summary>
    Public Sub btPopulateKey2()
        PopulateKey(2)
    End Sub

    ''' <summary>
    ''' Key 3 is dDateNextDeprec, an Integer field.
    ''' </summary>
    Public Sub btFindKey3(ByVal ParamArray values As Object())
        SetKey(3, values)
    End Sub

    ''' <summary>
    ''' Fills key 3 (dDateNextDeprec) from the buffer record.
    ''' </summary>
    Public Sub btPopulateKey3()
        PopulateKey(3)
    End Sub

    ''' <summary>
    ''' Key 4 is sAssetNumber.
    ''' </summary>
    Public Sub btFindKey4(ByVal ParamArray values As Object())
        SetKey(4, values)
    End Sub

    ''' <summary>
    ''' Fills key 4 (sAssetNumber) from the buffer record.
    ''' </summary>
    Public Sub btPopulateKey4()
        PopulateKey(4)
    End Sub

End Class

''' <summary>
''' Record of the MTAFADSP table.
''' </summary>
Public Class TAFADSP
    Inherits ProxyRecord

    ''' <summary>
    ''' lUniqueID backs key 0 of BTAFADSP, and sCode, lAssetCategory, dDateNextDeprec and
    ''' sAssetNumber back keys 1 to 4.
    ''' </summary>
    Public Property lUniqueID As Integer
    Public Property sCode As String
    Public Property sName As String
    Public Property sDescription As String
    Public Property lAssetCategory As Integer
    Public Property dDateAcquired As Integer
    Public Property dDateDisposed As Integer
    Public Property dDateNextDeprec As Integer
    Public Property dDateWarrantyExp As Integer
    Public Property dDateInsuranceRenewal As Integer
    Public Property sWarrantyStatus As String
    Public Property cCostPrice As Decimal
    Public Property sSupplierCode As String
    Public Property lPurchaseBatch As Integer
    Public Property cEstDisposalValue As Decimal
    Public Property cActualDisposalValue As Decimal
    Public Property cProfitOnDisposal As Decimal
    Public Property cLifetimeCost As Decimal
    Public Property cBookValue As Decimal
    Public Property lNLProvisionAcct As Integer
    Public Property lNLExpenseAcct As Integer
    Public Property sNLProvisionDept As String
    Public Property lDeprecMethod As Integer
    Public Property lParamDefaultID As Integer
    Public Property lAssetLifetime As Integer
    Public Property sngDepreciationRate As Single
    Public Property lLocationID As Integer
    Public Property lDeptID As Integer
    Public Property lUserId As Integer
    Public Property sInsurerCode As String
    Public Property sPolicyNumber As String
    Public Property sAssetNumber As String
    Public Property sCustomField1 As String
    Public Property sCustomField2 As String
    Public Property sCustomField3 As String
    Public Property sDisposalCustCode As String
    Public Property lDisposalBatch As Integer
    Public Property sImagePath As String
    Public Property lCurrentDeprecPoint As Integer
    Public Property lDepreciationIntervalID As Integer
    Public Property sNLExpenseDept As String
    Public Property lNLCostAcct As Integer
    Public Property sNLCostDept As String
    Public Property lDisposalMethod As Integer
    Public Property lOriginalAssetID As Integer
    Public Property cInitialBookValue As Decimal
    Public Property lInitialDepreciationPoint As Integer

End Class

''' <summary>
''' Engine of the MTAFART table.
''' </summary>
Public Class BTAFART
    Inherits ProxyFile(Of TAFART)

    Public Sub New()
        ' Two keys: 0 on lUniqueID and 1 on lAssetID.
        MyBase.New("MTAFART", "lUniqueID", "lAssetID")
    End Sub

    ''' <summary>
    ''' Sets key 0 (lUniqueID) from the passed values.
    ''' </summary>
    Public Sub btFindKey0(ByVal ParamArray values As Object())
        SetKey(0, values)
    End Sub

    Public Sub btPopulateKey0()
        PopulateKey(0)
    End Sub

    ''' <summary>
    ''' Sets key 1 (lAssetID) from the passed values.
    ''' </summary>
    Public Sub btFindKey1(ByVal ParamArray values As Object())
        SetKey(1, values)
    End Sub

    Public Sub btPopulateKey1()
        PopulateKey(1)
    End Sub

End Class

''' <summary>
''' Record of the MTAFART table.
''' </summary>
Public Class TAFART
    Inherits ProxyRecord

    Public Property lUniqueID As Integer
    Public Property lAssetID As Integer
    Public Property sJnlDesc As String
    Public Property lBatch As Integer
    Public Property cJnlAMT As Decimal
    Public Property dBatchDate As Integer
    Public Property lJnlType As Integer

End Class

''' <summary>
''' Engine of the MTAFCAUD table.
''' </summary>
Public Class BTAFCAUD
    Inherits ProxyFile(Of TAFCAUD)

    Public Sub New()
        ' One composite key 0, sCode then dtDateTimeChanged. btFindKey0 must receive both values
        ' in that order, for example btFindKey0("ABC", 45123.5).
        MyBase.New("MTAFCAUD", "sCode,dtDateTimeChanged")
    End Sub

    ''' <summary>
    ''' The values array is passed on as given, so its order must match the key's field order.
    ''' </summary>
    Public Sub btFindKey0(ByVal ParamArray values As Object())
        SetKey(0, values)
    End Sub

    Public Sub btPopulateKey0()
        PopulateKey(0)
    End Sub

End Class

''' <summary>
''' Record of the MTAFCAUD table.
''' </summary>
Public Class TAFCAUD
    Inherits ProxyRecord

    Public Property sCode As String
    Public Property sSource As String
    Public Property dblOldBaseRate As Double
    Public Property dblNewBaseRate As Double
    Public Property dblOldEuroRate As Double
    Public Property dblNewEuroRate As Double
    ''' <summary>
    ''' dtDateTimeChanged is a Double and is the second field of key 0.
    ''' </summary>
    Public Property dtDateTimeChanged As Double
    Public Property sWho As String

End Class

''' <summary>
''' Engine of the MTAFCINF table.
''' </summary>
Public Class BTAFCINF
    Inherits ProxyFile(Of TAFCINF)

    Public Sub New()
        ' A single key 0 on sKey.
        MyBase.New("MTAFCINF", "sKey")
    End Sub

    ''' <summary>
    ''' Sets key 0 (sKey); for example, btFindKey0("X") passes one String.
    ''' </summary>
    Public Sub btFindKey0(ByVal ParamArray values As Object())
        SetKey(0, values)
    End Sub

    Public Sub btPopulateKey0()
        PopulateKey(0)
    End Sub

End Class

''' <summary>
''' Record of the MTAFCINF table.
''' </summary>
Public Class TAFCINF
    Inherits ProxyRecord

    Public Property sKey As String
    Public Property sBaseCurrency As String
    Public Property sUseTriangulation As String
    Public Property sBaseLocked As String
    Public Property sSecCurrency As String
    Public Property sPrintCurrencyName As String
    Public Property sPrintCurrencyMessage As String
    Public Property sUnused As String

End Class

End Namespace
