Option Strict Off
Option Explicit On

''' <summary>
''' Engine base of the clsMTAFXXX engines, whose record is the DBMTAFXXX fields collection.
''' </summary>
Public MustInherit Class FieldsCollectionFile(Of R As {BtrieveRecord, New})
    Inherits NumberedKeysTable(Of R)

    ''' <summary>
    ''' Key strings are forwarded in the order given; a comma inside one string joins fields into a
    ''' single composite key.
    ''' </summary>
    Protected Sub New(ByVal tableName As String, ByVal ParamArray keys As String())
        MyBase.New(tableName, keys)
    End Sub

    ''' <summary>
    ''' Returns Buf as it is; no collection is created here despite the name, so the result is
    ''' whatever Buf holds at the call.
    ''' </summary>
    Public ReadOnly Property CreateFieldsCollection() As R
        Get
            Return Buf
        End Get
    End Property

    ''' <summary>
    ''' No check on record: Nothing is stored as given, and a later Insert or Update uses whatever
    ''' object Buf then holds.
    ''' </summary>
    Public Sub SetFieldsCollection(ByVal record As R)
        ' Only hands the record over; nothing is written until Insert or Update.
        Buf = record
    End Sub

End Class

''' <summary>
''' Record base of the DBMTAFXXX records; FieldsBuffer is the record itself.
''' </summary>
Public MustInherit Class FieldsCollectionRecord
    Inherits BtrieveRecord

    ''' <summary>
    ''' Me typed as BtrieveRecord, for callers that take the plain record base.
    ''' </summary>
    Public ReadOnly Property FieldsBuffer() As BtrieveRecord
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Gives RecordLength unchanged; the other record bases expose the same value as Length,
    ''' DataLen or CalculateCurrentLengthOfTable.
    ''' </summary>
    Public ReadOnly Property GetFieldsLen() As Integer
        Get
            Return RecordLength
        End Get
    End Property

    ''' <summary>
    ''' Delegates to CRC. Unlike the generic record bases, this one declares no typed Clone, so
    ''' Clone on a DBMTAFXXX record is the BtrieveRecord one and its result needs a cast.
    ''' </summary>
    Public Function GetCRC() As Integer
        Return CRC()
    End Function

End Class

''' <summary>
''' Engine of the MTAFIXED table.
''' </summary>
Public Class clsMTAFIXED
    Inherits FieldsCollectionFile(Of DBMTAFIXED)

    Public Sub New()
        ' Five single-field keys, lUniqueID first; each names a DBMTAFIXED property as text, so a
        ' rename there must be matched here.
        MyBase.New("MTAFIXED", "lUniqueID", "sCode", "lAssetCategory", "dDateNextDeprec", "sAssetNumber")
    End Sub

End Class

''' <summary>
''' Record of the MTAFIXED table.
''' </summary>
Public Class DBMTAFIXED
    Inherits FieldsCollectionRecord

    ''' <summary>
    ''' lUniqueID, sCode, lAssetCategory, dDateNextDeprec and sAssetNumber are the key fields named
    ''' in clsMTAFIXED.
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
''' Engine of the MTAFNSCR table.
''' </summary>
Public Class clsMTAFNSCR
    Inherits FieldsCollectionFile(Of DBMTAFNSCR)

    Public Sub New()
        ' The one key string joins sName and iLine; no other field of DBMTAFNSCR is keyed.
        MyBase.New("MTAFNSCR", "sName,iLine")
    End Sub

End Class

''' <summary>
''' Record of the MTAFNSCR table.
''' </summary>
Public Class DBMTAFNSCR
    Inherits FieldsCollectionRecord

    ''' <summary>
    ''' sName and iLine are the key fields of clsMTAFNSCR; iLine is Short, so line numbers above
    ''' 32767 cannot be stored.
    ''' </summary>
    Public Property sName As String
    Public Property iLine As Short
    Public Property sOp As String
    Public Property sVarName As String
    Public Property sPrtDet As String
    Public Property sPrtCurr As String
    Public Property iLoc As Short
    Public Property sOp1 As String
    Public Property sOp2 As String
    Public Property sCalcOp As String
    Public Property sPercentBase As String
    Public Property sDC As String
    Public Property sDesc As String
    Public Property sAccFilter As String

End Class
