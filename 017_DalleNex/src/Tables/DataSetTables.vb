Option Strict Off
Option Explicit On

''' <summary>
''' Engine base of the XXXData engines, whose record is the XXXDataSet from GetDataSet.
''' Insert with a record only hands it over; Insert without one writes it.
''' </summary>
Public MustInherit Class DataSetFile(Of R As {BtrieveRecord, New})
    Inherits BtrieveTable(Of R)

    ''' <summary>
    ''' Forwards to BtrieveTable rather than NumberedKeysTable. The Search methods below use each
    ''' key's position in this keys list as the number they pass to SetKey and PopulateKey.
    ''' </summary>
    Protected Sub New(ByVal tableName As String, ByVal ParamArray keys As String())
        MyBase.New(tableName, keys)
    End Sub

    ''' <summary>
    ''' Returns the current Buf, whatever the last read or hand-over left there.
    ''' </summary>
    Public Function GetDataSet() As R
        Return Buf
    End Function

    ''' <summary>
    ''' Declared Overloads so the base Insert stays callable next to this one. Without that keyword
    ''' this method would hide the base Insert by name.
    ''' </summary>
    Public Overloads Sub Insert(ByVal record As R)
        ' Only hands the record over; nothing is written until Insert or Update.
        Buf = record
    End Sub

End Class

''' <summary>
''' Record base of the XXXDataSet records; dbValues is the record itself.
''' </summary>
Public MustInherit Class DataSetRecord
    Inherits BtrieveRecord

    ''' <summary>
    ''' Returns Me, so dbValues and the record are one object, and a field set through dbValues
    ''' changes the record itself.
    ''' </summary>
    Public ReadOnly Property dbValues() As DataSetRecord
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Calls the inherited CopyFrom on this record. The parameter is typed BtrieveRecord, so a
    ''' record of another type can be passed.
    ''' </summary>
    Public Sub Copy(ByVal source As BtrieveRecord)
        CopyFrom(source)
    End Sub

End Class

''' <summary>
''' Engine of the MTACFLOW table.
''' </summary>
Public Class MTACFLOWData
    Inherits DataSetFile(Of MTACFLOWDataSet)

    Public Sub New()
        ' Key numbers are 0 lUniqueID, 1 lTrxType with dDueDate, 2 lOrdNum, 3 dDueDate, and 4
        ' sCode with dDueDate. Each SetKey call below names one of these numbers and passes the
        ' fields in this order.
        MyBase.New("MTACFLOW", "lUniqueID", "lTrxType,dDueDate", "lOrdNum", "dDueDate", "sCode,dDueDate")
    End Sub

    ''' <summary>
    ''' Only one method can be Search(Integer), so key 0 takes that name. Keys 2 and 3 also take one
    ''' Integer and therefore use SearchKey2 and SearchKey3.
    ''' </summary>
    Public Sub Search(ByVal lUniqueID As Integer)
        SetKey(0, lUniqueID)
    End Sub

    ''' <summary>
    ''' Passes no values, leaving PopulateKey to build key 0 by itself, unlike the SetKey overloads.
    ''' </summary>
    Public Sub Search()
        PopulateKey(0)
    End Sub

    ''' <summary>
    ''' Told apart from Search(String, Integer) by the first argument's type: Search(7, d) sets key
    ''' 1, while Search("A1", d) sets key 4.
    ''' </summary>
    Public Sub Search(ByVal lTrxType As Integer, ByVal dDueDate As Integer)
        SetKey(1, lTrxType, dDueDate)
    End Sub

    ''' <summary>
    ''' Suffixes count from zero in this class, so SearchKey1 fills key 1, and SearchKey2 to
    ''' SearchKey4 follow the same rule.
    ''' </summary>
    Public Sub SearchKey1()
        PopulateKey(1)
    End Sub

    Public Sub SearchKey2(ByVal lOrdNum As Integer)
        SetKey(2, lOrdNum)
    End Sub

    Public Sub SearchKey2()
        PopulateKey(2)
    End Sub

    Public Sub SearchKey3(ByVal dDueDate As Integer)
        SetKey(3, dDueDate)
    End Sub

    Public Sub SearchKey3()
        PopulateKey(3)
    End Sub

    Public Sub Search(ByVal sCode As String, ByVal dDueDate As Integer)
        SetKey(4, sCode, dDueDate)
    End Sub

    Public Sub SearchKey4()
        PopulateKey(4)
    End Sub

End Class

''' <summary>
''' Record of the MTACFLOW table.
''' </summary>
Public Class MTACFLOWDataSet
    Inherits DataSetRecord

    Public Property lUniqueID As Integer
    Public Property sCode As String
    Public Property lTrxType As Integer
    Public Property dDueDate As Integer
    Public Property sDescription As String
    Public Property cAmt As Decimal
    Public Property lOrdNum As Integer
    Public Property sTrxRef As String

End Class

''' <summary>
''' Engine of the MTACISSC table.
''' </summary>
Public Class MTACISSCData
    Inherits DataSetFile(Of MTACISSCDataSet)

    Public Sub New()
        ' Key 0 is lNamID, key 1 is sPLCode, and key 2 is sVerificationStatus then sPLCode.
        MyBase.New("MTACISSC", "lNamID", "sPLCode", "sVerificationStatus,sPLCode")
    End Sub

    Public Sub Search(ByVal lNamID As Integer)
        SetKey(0, lNamID)
    End Sub

    Public Sub Search()
        PopulateKey(0)
    End Sub

    ''' <summary>
    ''' The argument count picks the key: Search("P1") looks up key 1 by sPLCode alone, while
    ''' Search("V", "P1") uses key 2, status first and code second.
    ''' </summary>
    Public Sub Search(ByVal sPLCode As String)
        SetKey(1, sPLCode)
    End Sub

    Public Sub SearchKey1()
        PopulateKey(1)
    End Sub

    Public Sub Search(ByVal sVerificationStatus As String, ByVal sPLCode As String)
        SetKey(2, sVerificationStatus, sPLCode)
    End Sub

    Public Sub SearchKey2()
        PopulateKey(2)
    End Sub

End Class

''' <summary>
''' Record of the MTACISSC table.
''' </summary>
Public Class MTACISSCDataSet
    Inherits DataSetRecord

    Public Property lNamID As Integer
    Public Property sPLCode As String
    Public Property sBusType As String
    Public Property sUseLegalName As String
    Public Property sTradingName As String
    Public Property sLegalName As String
    Public Property sForename As String
    Public Property sMiddlename As String
    Public Property sSurname As String
    Public Property sNINO As String
    Public Property sUTR As String
    Public Property sCoRegNo As String
    Public Property dLastVerified As Integer
    Public Property sVerificationStatus As String
    Public Property sVerificationRef As String
    Public Property sPaymentFrequency As String
    Public Property sPartnershipUTR As String
    Public Property sPartnershipName As String
    Public Property sPre07Type As String
    Public Property sPre07CardOrCert As String
    Public Property sPre07Reference As String
    Public Property dPre07ValidFrom As Integer
    Public Property dPre07ValidTo As Integer
    Public Property sUnused As String

End Class

''' <summary>
''' Engine of the MTACISSS table.
''' </summary>
Public Class MTACISSSData
    Inherits DataSetFile(Of MTACISSSDataSet)

    Public Sub New()
        ' Key 0 is lUniqueID, key 1 is iTaxYear with iTaxMonth, and key 2 is sCorrelationID.
        MyBase.New("MTACISSS", "lUniqueID", "iTaxYear,iTaxMonth", "sCorrelationID")
    End Sub

    Public Sub Search(ByVal lUniqueID As Integer)
        SetKey(0, lUniqueID)
    End Sub

    Public Sub Search()
        PopulateKey(0)
    End Sub

    ''' <summary>
    ''' Both parameters are Short. With Option Strict Off, Integer arguments are narrowed at the
    ''' call, and a value above 32767 raises an OverflowException before SetKey runs.
    ''' </summary>
    Public Sub Search(ByVal iTaxYear As Short, ByVal iTaxMonth As Short)
        SetKey(1, iTaxYear, iTaxMonth)
    End Sub

    Public Sub SearchKey1()
        PopulateKey(1)
    End Sub

    Public Sub Search(ByVal sCorrelationID As String)
        SetKey(2, sCorrelationID)
    End Sub

    Public Sub SearchKey2()
        PopulateKey(2)
    End Sub

End Class

''' <summary>
''' Record of the MTACISSS table.
''' </summary>
Public Class MTACISSSDataSet
    Inherits DataSetRecord

    Public Property lUniqueID As Integer
    Public Property dSubmissionDate As Integer
    Public Property iTaxYear As Short
    Public Property iTaxMonth As Short
    Public Property lSubcontractorCount As Integer
    Public Property cTotal As Decimal
    Public Property cWithheld As Decimal
    Public Property cPaid As Decimal
    Public Property sUser As String
    Public Property sStatus As String
    Public Property sCorrelationID As String

End Class

''' <summary>
''' Engine of the MTACISST table.
''' </summary>
Public Class MTACISSTData
    Inherits DataSetFile(Of MTACISSTDataSet)

    Public Sub New()
        MyBase.New("MTACISST", "lUniqueID", "lCISSSID", "lNamID,iTaxYear,iTaxMonth")
    End Sub

    Public Sub Search(ByVal lUniqueID As Integer)
        SetKey(0, lUniqueID)
    End Sub

    Public Sub Search()
        PopulateKey(0)
    End Sub

    ''' <summary>
    ''' Named SearchKey1 because Search(Integer) already sets key 0 with the same signature.
    ''' </summary>
    Public Sub SearchKey1(ByVal lCISSSID As Integer)
        SetKey(1, lCISSSID)
    End Sub

    Public Sub SearchKey1()
        PopulateKey(1)
    End Sub

    ''' <summary>
    ''' Values follow key 2's segment order, lNamID then iTaxYear then iTaxMonth. The two Short
    ''' parameters narrow Integer arguments as in MTACISSSData.
    ''' </summary>
    Public Sub Search(ByVal lNamID As Integer, ByVal iTaxYear As Short, ByVal iTaxMonth As Short)
        SetKey(2, lNamID, iTaxYear, iTaxMonth)
    End Sub

    Public Sub SearchKey2()
        PopulateKey(2)
    End Sub

End Class

''' <summary>
''' Record of the MTACISST table.
''' </summary>
Public Class MTACISSTDataSet
    Inherits DataSetRecord

    Public Property lUniqueID As Integer
    Public Property lCISSSID As Integer
    Public Property lNamID As Integer
    Public Property iTaxYear As Short
    Public Property iTaxMonth As Short
    Public Property cTotal As Decimal
    Public Property cWithheld As Decimal
    Public Property cPaid As Decimal

End Class

''' <summary>
''' Engine of the MTACISTR table.
''' </summary>
Public Class MTACISTRData
    Inherits DataSetFile(Of MTACISTRDataSet)

    Public Sub New()
        ' The only key is dActiveDate, so both Search overloads work on key 0.
        MyBase.New("MTACISTR", "dActiveDate")
    End Sub

    Public Sub Search(ByVal dActiveDate As Integer)
        SetKey(0, dActiveDate)
    End Sub

    Public Sub Search()
        PopulateKey(0)
    End Sub

End Class

''' <summary>
''' Record of the MTACISTR table.
''' </summary>
Public Class MTACISTRDataSet
    Inherits DataSetRecord

    Public Property dActiveDate As Integer
    Public Property sngLRPerc As Single
    Public Property sngHRPerc As Single

End Class
