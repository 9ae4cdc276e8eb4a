Option Strict Off
Option Explicit On

''' <summary>
''' Engine base of the tables whose wrappers take their clsXXX record from an XXXFile
''' through ClassBuffer and hand one back through SetClassBuffer.
''' </summary>
Public MustInherit Class ClassBufferFile(Of R As {BtrieveRecord, New})
    Inherits NumberedKeysTable(Of R)

    Protected Sub New(ByVal tableName As String, ByVal ParamArray keys As String())
        MyBase.New(tableName, keys)
    End Sub

    Public Function ClassBuffer() As R
        Return Buf
    End Function

    Public Sub SetClassBuffer(ByVal record As R)
        ' Only hands the record over; nothing is written until Insert or Update.
        Buf = record
    End Sub

End Class

''' <summary>
''' Record base of the clsXXX records; ClassBuffer is the record itself.
''' </summary>
Public MustInherit Class ClassBufferRecord
    Inherits BtrieveRecord

    Public ReadOnly Property ClassBuffer() As BtrieveRecord
        Get
            Return Me
        End Get
    End Property

    Public Function CalculateRecordCRC() As Integer
        Return CRC()
    End Function

End Class

''' <summary>
''' Engine of the MTAVATRT table.
''' </summary>
Public Class MTAVATRTFile
    Inherits ClassBufferFile(Of clsMTAVATRT)

    Public Sub New()
        MyBase.New("MTAVATRT", "lRecordId", "sRefNum", "sRefNum,sVATCancelled")
    End Sub

End Class

''' <summary>
''' Record of the MTAVATRT table.
''' </summary>
Public Class clsMTAVATRT
    Inherits ClassBufferRecord

    Public Property lRecordId As Integer
    Public Property sRefNum As String
    Public Property dDateSubmitted As Integer
    Public Property sVATCancelled As String
    Public Property sSubmittedBy As String
    Public Property lBankPaymentBatchId As Integer
    Public Property lFlatRateBatchId As Integer
    Public Property cVATValuesAdjustment As Decimal() = New Decimal(20) {}
    Public Property cVATValuesSubmitted As Decimal() = New Decimal(20) {}
    Public Property sNotes As String
    Public Property dDatePaid As Integer
    Public Property dStartDate As Integer
    Public Property dEndDate As Integer
    Public Property sFileMethod As String
    Public Property sLegacy As String
    Public Property sCashAccounting As String
    Public Property sLegacyHasBeenCalculated As String
    Public Property dDateFiled As Integer
    Public Property cVATFlatRateAdjustment As Decimal
    Public Property sProdVer As String
    Public Property sBuffer1 As String
    Public Property iMajVer As Short
    Public Property iMinVer As Short
    Public Property lBuildNum As Integer
    Public Property lVarNoteId As Integer
    Public Property cVAT3ESValuesCalculated As Decimal() = New Decimal(20) {}
    Public Property cVAT3ESValuesAdjustment As Decimal() = New Decimal(20) {}
    Public Property cVAT3ESValuesSubmitted As Decimal() = New Decimal(20) {}

End Class

''' <summary>
''' Engine of the MTAVAUD table.
''' </summary>
Public Class MTAVAUDFile
    Inherits ClassBufferFile(Of clsMTAVAUD)

    Public Sub New()
        MyBase.New("MTAVAUD", "lId", "sType,sUserCode,lId", "sType,sProgram,lId", "dtDateTime")
    End Sub

End Class

''' <summary>
''' Record of the MTAVAUD table.
''' </summary>
Public Class clsMTAVAUD
    Inherits ClassBufferRecord

    Public Property lId As Integer
    Public Property dtDateTime As Double
    Public Property sUserCode As String
    Public Property sProgram As String
    Public Property sEvent As String
    Public Property sType As String

End Class

''' <summary>
''' Engine of the MTAVER table.
''' </summary>
Public Class MTAVERFile
    Inherits ClassBufferFile(Of clsMTAVER)

    Public Sub New()
        MyBase.New("MTAVER", "sKey")
    End Sub

End Class

''' <summary>
''' Record of the MTAVER table.
''' </summary>
Public Class clsMTAVER
    Inherits ClassBufferRecord

    Public Property sKey As String
    Public Property sVer As String
    Public Property iMajorVer As Short
    Public Property iMinorVer As Short
    Public Property sProd As String
    Public Property sGUID As String
    Public Property sHasStockLicence As String
    Public Property sHasCISLicence As String
    Public Property sDataConvertedFromFirst As String
    Public Property dtLastBackUpDateTime As Double
    Public Property dtCompanyCreatedDateTime As Double
    Public Property lMaxUserCount As Integer
    Public Property iMigratedToMajorVer As Short
    Public Property iMigratedToMinorVer As Short
    Public Property dtMigrationDate As Double
    Public Property sMigratedToProd As String
    Public Property lSphinxBuildVer As Integer
    Public Property lSphinxScanDate As Integer
    Public Property iSphinxCounter As Short
    Public Property iSphinxScanVer As Short
    Public Property iSphinxAttemptDate As Integer
    Public Property iSphinxAttemptNum As Short
    Public Property iSphinxAttemptScanVer As Short
    Public Property sUnused As String

End Class

''' <summary>
''' Engine of the MTAVEXC table.
''' </summary>
Public Class MTAVEXCFile
    Inherits ClassBufferFile(Of clsMTAVEXC)

    Public Sub New()
        MyBase.New("MTAVEXC", "dDate,lBatch", "lBatch", "dDate,lBatch,sType", "sType,dDate")
    End Sub

End Class

''' <summary>
''' Record of the MTAVEXC table.
''' </summary>
Public Class clsMTAVEXC
    Inherits ClassBufferRecord

    Public Property dDate As Integer
    Public Property lBatch As Integer
    Public Property sType As String
    Public Property sDesc As String

End Class

''' <summary>
''' Engine of the MTCCENT table.
''' </summary>
Public Class MTCCENTFile
    Inherits ClassBufferFile(Of clsMTCCENT)

    Public Sub New()
        MyBase.New("MTCCENT", "sCompanyName")
    End Sub

End Class

''' <summary>
''' Record of the MTCCENT table.
''' </summary>
Public Class clsMTCCENT
    Inherits ClassBufferRecord

    Public Property sCompanyName As String
    Public Property sAddr As String() = New String(20) {}
    Public Property sPostcode As String
    Public Property sCountry As String
    Public Property sTelNo As String
    Public Property sFax As String
    Public Property sEmail As String
    Public Property sWWW As String
    Public Property sCoRegNum As String
    Public Property sDUNSNumber As String
    Public Property lDefNewDataOwner As Integer
    Public Property lDefNewDataStatus As Integer
    Public Property lDefRestDataOwner As Integer
    Public Property lDefRestDataStatus As Integer
    Public Property sDefAccess As String
    Public Property sRSSFeedURL As String
    Public Property lNextDataFolderSuffix As Integer
    Public Property lSerialNum As Integer() = New Integer(20) {}
    Public Property lSerialNumUsage As Integer() = New Integer(20) {}
    Public Property sGUID As String
    Public Property lTFBSerialNum As Integer
    Public Property lTFBSerialNumUsage As Integer
    Public Property lTSBSerialNum As Integer
    Public Property lTSBSerialNumUsage As Integer

End Class
