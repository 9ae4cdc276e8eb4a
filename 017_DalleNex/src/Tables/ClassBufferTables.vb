Option Strict Off
Option Explicit On

''' <summary>
''' Engine base of the tables whose wrappers take their clsXXX record from an XXXFile
''' through ClassBuffer and hand one back through SetClassBuffer.
''' </summary>
Public MustInherit Class ClassBufferFile(Of R As {BtrieveRecord, New})
    Inherits NumberedKeysTable(Of R)

    ''' <summary>
    ''' Protected, so only the XXXFile engines below construct it. Each passes its table name and
    ''' key strings to NumberedKeysTable unchanged, in the order that numbers them, as in the
    ''' MTACCAT engine, where the first string is key 0.
    ''' </summary>
    Protected Sub New(ByVal tableName As String, ByVal ParamArray keys As String())
        MyBase.New(tableName, keys)
    End Sub

    ''' <summary>
    ''' Returns the engine's current record, Buf, typed as the concrete class R, so callers reach
    ''' fields such as clsMTAPROD.sCode without a cast. The record's own ClassBuffer property is
    ''' different: it returns that record itself, not the engine's current one.
    ''' </summary>
    Public Function ClassBuffer() As R
        Return Buf
    End Function

    ''' <summary>
    ''' The parameter is typed R, so an engine takes only its own record class. MTAVATFile accepts
    ''' clsMTAVAT but not clsMTACVAT, even though the two declare nearly the same fields.
    ''' </summary>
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

    ''' <summary>
    ''' Returns the record itself typed as BtrieveRecord, so code written against the base type can
    ''' take any clsXXX record. To reach the record's own fields from the result, cast it to its
    ''' class or use late binding.
    ''' </summary>
    Public ReadOnly Property ClassBuffer() As BtrieveRecord
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Returns the inherited CRC() value unchanged, under the name these records use.
    ''' </summary>
    Public Function CalculateRecordCRC() As Integer
        Return CRC()
    End Function

End Class

''' <summary>
''' Engine of the MTACSCH table.
''' </summary>
Public Class MTACSCHFile
    Inherits ClassBufferFile(Of clsMTACSCH)

    Public Sub New()
        ' Two single-field keys: key 0 is the Integer lSchemeID and key 1 is sSchemeName.
        MyBase.New("MTACSCH", "lSchemeID", "sSchemeName")
    End Sub

End Class

''' <summary>
''' Record of the MTACSCH table.
''' </summary>
Public Class clsMTACSCH
    Inherits ClassBufferRecord

    Public Property lSchemeID As Integer
    Public Property sSchemeName As String
    ''' <summary>
    ''' Integer(20, 20) gives 21 × 21 = 441 elements, indices 0 to 20 on each axis, allocated anew
    ''' for each record.
    ''' </summary>
    Public Property lEvenColour As Integer(,) = New Integer(20, 20) {}
    Public Property sSystemScheme As String
    Public Property sUnused As String

End Class

''' <summary>
''' Engine of the MTACSNOT table.
''' </summary>
Public Class MTACSNOTFile
    Inherits ClassBufferFile(Of clsMTACSNOT)

    Public Sub New()
        ' Key 0 is the compound sLedger,sCode; key 1 lists sCode alone, without sLedger.
        MyBase.New("MTACSNOT", "sLedger,sCode", "sCode")
    End Sub

End Class

''' <summary>
''' Record of the MTACSNOT table.
''' </summary>
Public Class clsMTACSNOT
    Inherits ClassBufferRecord

    Public Property sLedger As String
    Public Property sCode As String
    Public Property sNotes As String

End Class

''' <summary>
''' Engine of the MTACVAT table.
''' </summary>
Public Class MTACVATFile
    Inherits ClassBufferFile(Of clsMTACVAT)

    Public Sub New()
        ' Seven keys. Keys 0 to 4 match MTAVATFile's keys 0 to 4 string for string. Here key 5 is
        ' sECSLDate alone and key 6 is sYEN,sRetDate, where MTAVATFile has the single
        ' sYEN,sECSLDate,sSource. dBatchDate is in two keys, alone and after sRetDate.
        MyBase.New("MTACVAT", "lBatch", "dBatchDate", "sYEN,sCountry,sVATNum", "sRetDate,dBatchDate", "sCurrent,lBatch", "sECSLDate", "sYEN,sRetDate")
    End Sub

End Class

''' <summary>
''' Record of the MTACVAT table.
''' </summary>
Public Class clsMTACVAT
    Inherits ClassBufferRecord

    ''' <summary>
    ''' The fields follow clsMTAVAT's in the same order, except lBankAcc, sBankDep and iUnAllocRate,
    ''' which there are named lCVATBankAcc, sCVATBankDep and iCVATUnAllocRate. A copy between the
    ''' two by property name therefore misses those three.
    ''' </summary>
    Public Property sCurrent As String
    Public Property sIndicator As String
    Public Property bSysCalced As Short
    Public Property lBatch As Integer
    Public Property sRetDate As String
    Public Property sECSLDate As String
    Public Property dBatchDate As Integer
    Public Property sIO As String
    Public Property sCode As String
    Public Property sTrxRef As String
    Public Property sSource As String
    Public Property sType As String
    Public Property cCost As Decimal
    Public Property sYEN As String
    Public Property sCountry As String
    Public Property sVATNum As String
    Public Property sGS As String
    Public Property sChgWho As String
    Public Property dChgDate As Integer
    Public Property cServiceAmt As Decimal
    ''' <summary>
    ''' cVATAmt and sngVatRate both have 21 elements, indices 0 to 20, so the same index range is
    ''' valid in each.
    ''' </summary>
    Public Property cVATAmt As Decimal() = New Decimal(20) {}
    Public Property sngVatRate As Single() = New Single(20) {}
    Public Property lBankAcc As Integer
    Public Property sBankDep As String
    Public Property iUnAllocRate As Short
    Public Property sHasRCSL As String
    Public Property sIsCISTransaction As String
    Public Property cCISLabourAmt As Decimal
    Public Property cCISMaterialAmt As Decimal
    Public Property cCISOtherTaxableAmt As Decimal
    Public Property cRCSLAmt As Decimal

End Class

''' <summary>
''' Engine of the MTADDF table.
''' </summary>
Public Class MTADDFFile
    Inherits ClassBufferFile(Of clsMTADDF)

    Public Sub New()
        ' One compound key, sSLCode then sPCode; sngDiscPer is in no key.
        MyBase.New("MTADDF", "sSLCode,sPCode")
    End Sub

End Class

''' <summary>
''' Record of the MTADDF table.
''' </summary>
Public Class clsMTADDF
    Inherits ClassBufferRecord

    Public Property sSLCode As String
    Public Property sPCode As String
    Public Property sngDiscPer As Single

End Class

''' <summary>
''' Engine of the MTADEL table.
''' </summary>
Public Class MTADELFile
    Inherits ClassBufferFile(Of clsMTADEL)

    Public Sub New()
        ' The single key leads with sType, though clsMTADEL declares sType near the end of its
        ' fields; lUniqueID is in no key.
        MyBase.New("MTADEL", "sType,sSLCode,sDCode")
    End Sub

End Class

''' <summary>
''' Record of the MTADEL table.
''' </summary>
Public Class clsMTADEL
    Inherits ClassBufferRecord

    Public Property sSLCode As String
    Public Property sDCode As String
    Public Property sName As String
    Public Property sPostcode As String
    Public Property sCountry As String
    Public Property sContact As String
    Public Property sEmail As String
    Public Property stel As String
    Public Property sFax As String
    Public Property sECCode As String
    Public Property dFirstUsed As Integer
    Public Property dLastUsed As Integer
    Public Property lTimesUsed As Integer
    Public Property sType As String
    Public Property sISDelTerms As String
    Public Property iISDelMode As Short
    Public Property lUniqueID As Integer

End Class

''' <summary>
''' Engine of the MTADISC table.
''' </summary>
Public Class MTADISCFile
    Inherits ClassBufferFile(Of clsMTADISC)

    Public Sub New()
        ' The only key is lBatch.
        MyBase.New("MTADISC", "lBatch")
    End Sub

End Class

''' <summary>
''' Record of the MTADISC table.
''' </summary>
Public Class clsMTADISC
    Inherits ClassBufferRecord

    Public Property lBatch As Integer
    Public Property sSource As String
    Public Property sDiscType As String
    Public Property cDiscAblAmt As Decimal
    Public Property cDiscAmt As Decimal
    Public Property sngDiscPerc As Single
    Public Property dDiscDue As Integer
    Public Property iDiscDays As Short
    ''' <summary>
    ''' New Integer(20) {} gives 21 slots, indices 0 to 20, allocated for each record.
    ''' </summary>
    Public Property dApprovedOn As Integer() = New Integer(20) {}

End Class

''' <summary>
''' Engine of the MTADISP table.
''' </summary>
Public Class MTADISPFile
    Inherits ClassBufferFile(Of clsMTADISP)

    Public Sub New()
        ' Key 0 is lBatch alone; key 1 puts sCode ahead of lBatch, so lBatch occurs in both keys.
        MyBase.New("MTADISP", "lBatch", "sCode,lBatch")
    End Sub

End Class

''' <summary>
''' Record of the MTADISP table.
''' </summary>
Public Class clsMTADISP
    Inherits ClassBufferRecord

    Public Property sCode As String
    Public Property lBatch As Integer
    Public Property sNotes As String
    Public Property dDate As Integer
    Public Property sWho As String
    Public Property cTransactionValue As Decimal
    Public Property cOutstandingValue As Decimal
    Public Property cDisputedAmount As Decimal
    Public Property cLeftToPayAmount As Decimal
    Public Property lVarNoteId As Integer
    Public Property lDisputeReasonID As Integer

End Class

''' <summary>
''' Engine of the MTAECSRT table.
''' </summary>
Public Class MTAECSRTFile
    Inherits ClassBufferFile(Of clsMTAECSRT)

    Public Sub New()
        ' Key 0 is lRecordId. Key 2 is key 1's sPeriodRef extended with sECSLCancelled, so keys 1
        ' and 2 begin with the same field.
        MyBase.New("MTAECSRT", "lRecordId", "sPeriodRef", "sPeriodRef,sECSLCancelled")
    End Sub

End Class

''' <summary>
''' Record of the MTAECSRT table.
''' </summary>
Public Class clsMTAECSRT
    Inherits ClassBufferRecord

    Public Property lRecordId As Integer
    Public Property sPeriodRef As String
    Public Property dDatePrepared As Integer
    Public Property sECSLCancelled As String
    Public Property sCancelledBy As String
    Public Property dDateCancelled As Integer
    Public Property sNotes As String
    Public Property dStartDate As Integer
    Public Property dEndDate As Integer
    Public Property sPreparedBy As String
    Public Property sFileMethod As String
    Public Property dDateFiled As Integer
    Public Property sFiledBy As String
    Public Property sLegacy As String
    Public Property sLegacyHasBeenCalculated As String

End Class

''' <summary>
''' Engine of the MTAEPMT table.
''' </summary>
Public Class MTAEPMTFile
    Inherits ClassBufferFile(Of clsMTAEPMT)

    Public Sub New()
        ' Four keys: lBatch; sStatus,lNLAcct,sNLDept,dPmtDate; sCode; and lNLAcct,sNLDept. The
        ' pair lNLAcct,sNLDept appears twice, inside key 1 after sStatus and alone as key 3.
        MyBase.New("MTAEPMT", "lBatch", "sStatus,lNLAcct,sNLDept,dPmtDate", "sCode", "lNLAcct,sNLDept")
    End Sub

End Class

''' <summary>
''' Record of the MTAEPMT table.
''' </summary>
Public Class clsMTAEPMT
    Inherits ClassBufferRecord

    Public Property lBatch As Integer
    Public Property dPmtDate As Integer
    Public Property lNLAcct As Integer
    Public Property sNLDept As String
    Public Property sStatus As String
    Public Property cAmt As Decimal
    Public Property sCode As String
    Public Property dSentOn As Integer
    Public Property sSentBy As String
    Public Property sOnHold As String
    Public Property dOnHoldOn As Integer
    Public Property dCreatedOn As Integer
    Public Property sOnHoldBy As String
    Public Property sCreatedBy As String

End Class

''' <summary>
''' Engine of the MTAFADEF table.
''' </summary>
Public Class MTAFADEFFile
    Inherits ClassBufferFile(Of clsMTAFADEF)

    Public Sub New()
        ' A single key on lUniqueID.
        MyBase.New("MTAFADEF", "lUniqueID")
    End Sub

End Class

''' <summary>
''' Record of the MTAFADEF table.
''' </summary>
Public Class clsMTAFADEF
    Inherits ClassBufferRecord

    Public Property lUniqueID As Integer
    Public Property sDescription As String
    Public Property lDeprecMethod As Integer
    Public Property lAssetLifetime As Integer
    Public Property sngDeprecRate As Single
    Public Property lNLProvisionAcct As Integer
    Public Property lNLExpenseAcct As Integer
    Public Property lPostingIntervalID As Integer
    Public Property sNLProvisionDept As String
    Public Property sNLExpenseDept As String

End Class

''' <summary>
''' Engine of the MTAFCNCY table.
''' </summary>
Public Class MTAFCNCYFile
    Inherits ClassBufferFile(Of clsMTAFCNCY)

    Public Sub New()
        ' Key 0 is sCode; key 1 puts sIsEZ ahead of sCode.
        MyBase.New("MTAFCNCY", "sCode", "sIsEZ,sCode")
    End Sub

End Class

''' <summary>
''' Record of the MTAFCNCY table.
''' </summary>
Public Class clsMTAFCNCY
    Inherits ClassBufferRecord

    Public Property sCode As String
    Public Property sName As String
    Public Property dblBase As Double
    Public Property dblEuro As Double
    Public Property sDataSource As String
    Public Property sWho As String
    Public Property lTimesUsed As Integer
    Public Property dDateUpdated As Integer
    Public Property tTimeUpdated As Integer
    Public Property sIsEZ As String
    Public Property sTri As String
    Public Property sECCode As String
    Public Property iDecPlaces As Short
    Public Property sUnit As String
    Public Property sDivision As String
    Public Property sSymbol As String
    Public Property sReserved As String

End Class

''' <summary>
''' Engine of the MTAFCTRN table.
''' </summary>
Public Class MTAFCTRNFile
    Inherits ClassBufferFile(Of clsMTAFCTRN)

    Public Sub New()
        ' dDate is in three of the four keys: alone as key 1, after sLedger in key 2, and between
        ' sSrcCode and lBatch in key 3. lBatch is key 0 and also ends key 3.
        MyBase.New("MTAFCTRN", "lBatch", "dDate", "sLedger,dDate", "sSrcCode,dDate,lBatch")
    End Sub

End Class

''' <summary>
''' Record of the MTAFCTRN table.
''' </summary>
Public Class clsMTAFCTRN
    Inherits ClassBufferRecord

    Public Property lBatch As Integer
    Public Property dDate As Integer
    Public Property sLedger As String
    Public Property sCode As String
    Public Property sSrcCode As String
    Public Property dblSrcRate As Double
    Public Property dblEuroRate As Double
    ''' <summary>
    ''' cEuroAmt and cBaseAmt, three fields later, each have 21 Decimal elements, indices 0 to 20.
    ''' </summary>
    Public Property cEuroAmt As Decimal() = New Decimal(20) {}
    Public Property sTriangulated As String
    Public Property sBaseCode As String
    Public Property cBaseAmt As Decimal() = New Decimal(20) {}
    Public Property sLocked As String
    Public Property sNotes As String

End Class

''' <summary>
''' Engine of the MTAFFT table.
''' </summary>
Public Class MTAFFTFile
    Inherits ClassBufferFile(Of clsMTAFFT)

    Public Sub New()
        ' A single key on sCode; sDesc and sText are in no key.
        MyBase.New("MTAFFT", "sCode")
    End Sub

End Class

''' <summary>
''' Record of the MTAFFT table.
''' </summary>
Public Class clsMTAFFT
    Inherits ClassBufferRecord

    Public Property sCode As String
    Public Property sDesc As String
    Public Property sText As String

End Class

''' <summary>
''' Engine of the MTAFILE table.
''' </summary>
Public Class MTAFILEFile
    Inherits ClassBufferFile(Of clsMTAFILE)

    Public Sub New()
        ' Keys 0 and 2 both start sKey,sCode and differ in the third field, sDesc in key 0 and
        ' dtDateTime in key 2; key 1 is lUniqueID.
        MyBase.New("MTAFILE", "sKey,sCode,sDesc", "lUniqueID", "sKey,sCode,dtDateTime")
    End Sub

End Class

''' <summary>
''' Record of the MTAFILE table.
''' </summary>
Public Class clsMTAFILE
    Inherits ClassBufferRecord

    Public Property lUniqueID As Integer
    Public Property sKey As String
    Public Property sCode As String
    Public Property sDesc As String
    Public Property sLFName As String
    Public Property sSFName As String
    Public Property sUser As String
    Public Property dtDateTime As Double
    Public Property sUnused As String

End Class

''' <summary>
''' Engine of the MTAHLIN table.
''' </summary>
Public Class MTAHLINFile
    Inherits ClassBufferFile(Of clsMTAHLIN)

    Public Sub New()
        ' Five keys. sPMS leads keys 0 and 2, both ending in lInvNum. lBatch is key 1 alone and
        ' ends key 3. dBatchDate follows sMarketCode in key 3 and sSlsp in key 4.
        MyBase.New("MTAHLIN", "sPMS,lOrdNum,lInvNum", "lBatch", "sPMS,sCode,lInvNum", "sMarketCode,dBatchDate,lBatch", "sSlsp,dBatchDate")
    End Sub

End Class

''' <summary>
''' Record of the MTAHLIN table.
''' </summary>
Public Class clsMTAHLIN
    Inherits ClassBufferRecord

    Public Property sPMS As String
    Public Property dInvDate As Integer
    Public Property lInvNum As Integer
    Public Property dOrdDate As Integer
    Public Property lOrdNum As Integer
    Public Property sSlsp As String
    Public Property sCode As String
    Public Property sCategory As String
    Public Property sTraderRef As String
    Public Property sInvName As String
    Public Property sInvPostCode As String
    Public Property sInvCountry As String
    Public Property sInvContact As String
    Public Property sInvEmail As String
    Public Property sInvECCode As String
    Public Property sInvVATNo As String
    Public Property sShpCode As String
    Public Property sShpName As String
    ''' <summary>
    ''' 21-element array, indices 0 to 20. clsMTAHLIN declares no invoice address array to match
    ''' TASOHD's sInvAddr.
    ''' </summary>
    Public Property sShpAddr As String() = New String(20) {}
    Public Property sShpPostCode As String
    Public Property sShpCountry As String
    Public Property sShpContact As String
    Public Property sShpEmail As String
    Public Property sShpECCode As String
    Public Property sISDelTerms As String
    Public Property sByteAlign1 As String
    Public Property cFCNetAmt As Decimal
    Public Property cFCVATAmt As Decimal
    Public Property cFCDiscAmt As Decimal
    Public Property dblFCRate As Double
    Public Property sFCCode As String
    Public Property sByteAlign2 As String
    Public Property sEDITransaction As String
    Public Property sVATCalcLT As String
    Public Property sUpdateStock As String
    Public Property sCWO As String
    Public Property sCommSM As String
    Public Property cCommAmt As Decimal
    Public Property sngCommPerc As Single
    Public Property dBatchDate As Integer
    Public Property lBatch As Integer
    Public Property sngDiscPer As Single
    Public Property iDiscDays As Short
    Public Property iCopies As Short
    Public Property cCostAmt As Decimal
    Public Property cNetAmt As Decimal
    Public Property cServAmt As Decimal
    Public Property cVATAmt As Decimal
    Public Property cSDiscAmt As Decimal
    Public Property iISDelMode As Short
    Public Property sMarketCode As String
    Public Property sType As String
    Public Property sOptInvType As String
    Public Property sOptPrtCodes As String
    Public Property sOptPrtVATCol As String
    Public Property sOptPrtHeadPos As String
    Public Property sOptPrtShowBox As String
    Public Property sOptPrtShowCWO As String
    Public Property sOptPrtLineDisc As String
    Public Property sOptPrtVATDetail As String
    Public Property sIsIR35Trx As String
    Public Property sDiscMethod As String
    Public Property sngOverallDisc As Single
    Public Property sIsRetailInvoice As String
    Public Property sProjectCode As String
    Public Property sDesc As String
    Public Property sByteAlign3 As String
    Public Property lShipWeightInGrams As Integer
    Public Property sUnused As String
    Public Property lUniqueID As Integer

End Class

''' <summary>
''' Engine of the MTAIR35P table.
''' </summary>
Public Class MTAIR35PFile
    Inherits ClassBufferFile(Of clsMTAIR35P)

    Public Sub New()
        ' Four keys. Key 0 is sCurrent,lPmtBatch,iPmtAllocLine. dDate closes keys 1, 2 and 3, and
        ' lTrxBatch appears in keys 1 and 3.
        MyBase.New("MTAIR35P", "sCurrent,lPmtBatch,iPmtAllocLine", "lSubmitYear,lTrxBatch,dDate", "lTaxYear,iPeriod,sType,dDate", "lTrxBatch,dDate")
    End Sub

End Class

''' <summary>
''' Record of the MTAIR35P table.
''' </summary>
Public Class clsMTAIR35P
    Inherits ClassBufferRecord

    Public Property sCurrent As String
    Public Property lTaxYear As Integer
    Public Property iPeriod As Short
    Public Property sType As String
    Public Property dDate As Integer
    Public Property lPmtBatch As Integer
    Public Property iPmtAllocLine As Short
    Public Property lTrxBatch As Integer
    Public Property lSubmitYear As Integer
    Public Property cPmtAmt As Decimal
    Public Property cDiscAmt As Decimal

End Class

''' <summary>
''' Engine of the MTAIR35S table.
''' </summary>
Public Class MTAIR35SFile
    Inherits ClassBufferFile(Of clsMTAIR35S)

    Public Sub New()
        ' A single key on lTaxYear, so the key holds one value per tax year number.
        MyBase.New("MTAIR35S", "lTaxYear")
    End Sub

End Class

''' <summary>
''' Record of the MTAIR35S table.
''' </summary>
Public Class clsMTAIR35S
    Inherits ClassBufferRecord

    Public Property lTaxYear As Integer
    ''' <summary>
    ''' This and the next four fields are 21-element Decimal arrays, indices 0 to 20, allocated for
    ''' each record; sngAllowPerc after them is a scalar.
    ''' </summary>
    Public Property cQualIncNet As Decimal() = New Decimal(20) {}
    Public Property cQualIncPaid As Decimal() = New Decimal(20) {}
    Public Property cAllowExpNet As Decimal() = New Decimal(20) {}
    Public Property cAllowExpVAT As Decimal() = New Decimal(20) {}
    Public Property cAllowExpPaid As Decimal() = New Decimal(20) {}
    Public Property sngAllowPerc As Single

End Class

''' <summary>
''' Engine of the MTAIR35T table.
''' </summary>
Public Class MTAIR35TFile
    Inherits ClassBufferFile(Of clsMTAIR35T)

    Public Sub New()
        ' Key 0 is lTaxYear,iPeriod,sType,dDate, the same four names in the same order as key 2 of
        ' MTAIR35PFile; key 1 is lBatch.
        MyBase.New("MTAIR35T", "lTaxYear,iPeriod,sType,dDate", "lBatch")
    End Sub

End Class

''' <summary>
''' Record of the MTAIR35T table.
''' </summary>
Public Class clsMTAIR35T
    Inherits ClassBufferRecord

    Public Property lTaxYear As Integer
    Public Property iPeriod As Short
    Public Property sType As String
    Public Property dDate As Integer
    Public Property lBatch As Integer

End Class

''' <summary>
''' Engine of the MTAITRN table.
''' </summary>
Public Class MTAITRNFile
    Inherits ClassBufferFile(Of clsMTAITRN)

    Public Sub New()
        ' lBatch,iLinum form key 0 and also close key 2 after dCalcDate; key 1 is lInvBatch.
        MyBase.New("MTAITRN", "lBatch,iLinum", "lInvBatch", "dCalcDate,lBatch,iLinum")
    End Sub

End Class

''' <summary>
''' Record of the MTAITRN table.
''' </summary>
Public Class clsMTAITRN
    Inherits ClassBufferRecord

    Public Property lBatch As Integer
    Public Property dCalcDate As Integer
    ''' <summary>
    ''' XXXsInvNum is in none of the three keys.
    ''' </summary>
    Public Property XXXsInvNum As String
    Public Property dInvDate As Integer
    Public Property lInvBatch As Integer
    Public Property cInvOSBal As Decimal
    Public Property sngInterestRate As Single
    Public Property cInterestAmt As Decimal
    Public Property dDateFrom As Integer
    Public Property dDateTo As Integer
    Public Property iNoDays As Short
    Public Property iLinum As Short
    Public Property sTrxRef As String

End Class

''' <summary>
''' Engine of the MTALISTS table.
''' </summary>
Public Class MTALISTSFile
    Inherits ClassBufferFile(Of clsMTALISTS)

    Public Sub New()
        ' Key 0 is lUniqueID; key 1 is lTypeID then sDesc.
        MyBase.New("MTALISTS", "lUniqueID", "lTypeID,sDesc")
    End Sub

End Class

''' <summary>
''' Record of the MTALISTS table.
''' </summary>
Public Class clsMTALISTS
    Inherits ClassBufferRecord

    Public Property lUniqueID As Integer
    Public Property lTypeID As Integer
    Public Property sDesc As String

End Class

''' <summary>
''' Engine of the MTALOOKP table.
''' </summary>
Public Class MTALOOKPFile
    Inherits ClassBufferFile(Of clsMTALOOKP)

    Public Sub New()
        ' One compound key of iIndex, iKey and sUserCode, in that order.
        MyBase.New("MTALOOKP", "iIndex,iKey,sUserCode")
    End Sub

End Class

''' <summary>
''' Record of the MTALOOKP table.
''' </summary>
Public Class clsMTALOOKP
    Inherits ClassBufferRecord

    Public Property iIndex As Short
    Public Property iKey As Short
    Public Property sUserCode As String
    ''' <summary>
    ''' 21 Short elements, indices 0 to 20; iWidth is in no key.
    ''' </summary>
    Public Property iWidth As Short() = New Short(20) {}

End Class

''' <summary>
''' Engine of the MTAMCOD table.
''' </summary>
Public Class MTAMCODFile
    Inherits ClassBufferFile(Of clsMTAMCOD)

    Public Sub New()
        ' The keys widen one field at a time: sCode; sGroup,sCode; sSummary,sGroup,sCode. All
        ' three end in sCode. sGroup and sSummary are also the leading key fields of MTAMGRPFile
        ' and MTAMSUMFile.
        MyBase.New("MTAMCOD", "sCode", "sGroup,sCode", "sSummary,sGroup,sCode")
    End Sub

End Class

''' <summary>
''' Record of the MTAMCOD table.
''' </summary>
Public Class clsMTAMCOD
    Inherits ClassBufferRecord

    Public Property sCode As String
    Public Property sGroup As String
    Public Property sSummary As String
    Public Property sDesc As String
    Public Property dEntered As Integer
    Public Property dFirstSale As Integer
    Public Property dLastSale As Integer
    Public Property lOrders As Integer
    Public Property cNetSales As Decimal
    Public Property cNetCosts As Decimal
    Public Property cFixCosts As Decimal
    Public Property sClosed As String
    Public Property sReport As String
    Public Property sIncBBF As String
    Public Property sRunBal As String
    Public Property sCalYr As String
    Public Property sNotes As String
    ''' <summary>
    ''' lFinOrders, cFinSales, cFinCosts and cFinFixed are each 21 × 21, indices 0 to 20 on both
    ''' axes, 441 elements apiece, with a fresh set for each record.
    ''' </summary>
    Public Property lFinOrders As Integer(,) = New Integer(20, 20) {}
    Public Property cFinSales As Decimal(,) = New Decimal(20, 20) {}
    Public Property cFinCosts As Decimal(,) = New Decimal(20, 20) {}
    Public Property cFinFixed As Decimal(,) = New Decimal(20, 20) {}
    Public Property lYTDFinOrders As Integer
    Public Property cYTDFinSales As Decimal
    Public Property cYTDFinCosts As Decimal
    Public Property cYTDFinFixed As Decimal
    Public Property lActivityType As Integer
    Public Property sMediaCode As String

End Class

''' <summary>
''' Engine of the MTAMGRP table.
''' </summary>
Public Class MTAMGRPFile
    Inherits ClassBufferFile(Of clsMTAMGRP)

    Public Sub New()
        ' Key 0 is sGroup; key 1 puts sSummary ahead of it, the same leading pair as the last key
        ' of MTAMCODFile.
        MyBase.New("MTAMGRP", "sGroup", "sSummary,sGroup")
    End Sub

End Class

''' <summary>
''' Record of the MTAMGRP table.
''' </summary>
Public Class clsMTAMGRP
    Inherits ClassBufferRecord

    Public Property sGroup As String
    Public Property sSummary As String
    Public Property sDesc As String
    Public Property dEntered As Integer
    Public Property dFirstSale As Integer
    Public Property dLastSale As Integer
    Public Property lOrders As Integer
    Public Property cNetSales As Decimal
    Public Property cNetCosts As Decimal
    Public Property cFixCosts As Decimal
    ''' <summary>
    ''' cCostAmts is a one-dimensional 21-element array; clsMTAMCOD has no such field.
    ''' </summary>
    Public Property cCostAmts As Decimal() = New Decimal(20) {}
    Public Property sClosed As String
    Public Property sReport As String
    Public Property sIncBBF As String
    Public Property sRunBal As String
    Public Property sCalYr As String
    Public Property sNotes As String
    ''' <summary>
    ''' The same four 21 × 21 arrays as clsMTAMCOD, 441 elements each.
    ''' </summary>
    Public Property lFinOrders As Integer(,) = New Integer(20, 20) {}
    Public Property cFinSales As Decimal(,) = New Decimal(20, 20) {}
    Public Property cFinCosts As Decimal(,) = New Decimal(20, 20) {}
    Public Property cFinFixed As Decimal(,) = New Decimal(20, 20) {}
    Public Property sRecalc As String
    Public Property lYTDFinOrders As Integer
    Public Property cYTDFinSales As Decimal
    Public Property cYTDFinCosts As Decimal
    Public Property cYTDFinFixed As Decimal
    Public Property lCodes As Integer

End Class

''' <summary>
''' Engine of the MTAMSUM table.
''' </summary>
Public Class MTAMSUMFile
    Inherits ClassBufferFile(Of clsMTAMSUM)

    Public Sub New()
        ' A single key on sSummary.
        MyBase.New("MTAMSUM", "sSummary")
    End Sub

End Class

''' <summary>
''' Record of the MTAMSUM table.
''' </summary>
Public Class clsMTAMSUM
    Inherits ClassBufferRecord

    Public Property sSummary As String
    Public Property sDesc As String
    Public Property lOrders As Integer
    Public Property cNetSales As Decimal
    Public Property cNetCosts As Decimal
    Public Property cFixCosts As Decimal
    Public Property sClosed As String
    Public Property sReport As String
    Public Property sIncBBF As String
    Public Property sRunBal As String
    Public Property sUnused As String
    Public Property sNotes As String
    ''' <summary>
    ''' Three 21 × 21 Decimal arrays of 441 elements each; unlike clsMTAMCOD and clsMTAMGRP, this
    ''' record has no lFinOrders array.
    ''' </summary>
    Public Property cFinSales As Decimal(,) = New Decimal(20, 20) {}
    Public Property cFinCosts As Decimal(,) = New Decimal(20, 20) {}
    Public Property cFinFixed As Decimal(,) = New Decimal(20, 20) {}
    Public Property sRecalc As String
    Public Property lYTDFinOrders As Integer
    Public Property cYTDFinSales As Decimal
    Public Property cYTDFinCosts As Decimal
    Public Property cYTDFinFixed As Decimal
    Public Property lGroups As Integer

End Class

''' <summary>
''' Engine of the MTAMTRN table.
''' </summary>
Public Class MTAMTRNFile
    Inherits ClassBufferFile(Of clsMTAMTRN)

    Public Sub New()
        ' dDate is in keys 0 to 2: after sCode in key 0, between sGroup and sCode in key 1, and
        ' second in sSummary,dDate,sGroup,sCode. Key 3 is lId alone.
        MyBase.New("MTAMTRN", "sCode,dDate", "sGroup,dDate,sCode", "sSummary,dDate,sGroup,sCode", "lId")
    End Sub

End Class

''' <summary>
''' Record of the MTAMTRN table.
''' </summary>
Public Class clsMTAMTRN
    Inherits ClassBufferRecord

    Public Property sCode As String
    Public Property sGroup As String
    Public Property sSummary As String
    Public Property lId As Integer
    Public Property dDate As Integer
    Public Property sDesc As String
    Public Property cCost1 As Decimal
    Public Property cCost2 As Decimal
    Public Property sWho As String
    Public Property dChgDate As Integer
    Public Property sUnused As String

End Class

''' <summary>
''' Engine of the MTAPOHD table.
''' </summary>
Public Class MTAPOHDFile
    Inherits ClassBufferFile(Of clsMTAPOHD)

    Public Sub New()
        ' Eight keys. lPONum is key 3 alone and ends keys 2, 6 and 7. sCode leads keys 0, 1 and 6.
        ' dPODate is key 4 alone and ends key 1.
        MyBase.New("MTAPOHD", "sCode", "sCode,dPODate", "sStatus,lPONum", "lPONum", "dPODate", "sOrderedBy", "sCode,lPONum", "sSuppord,lPONum")
    End Sub

End Class

''' <summary>
''' Record of the MTAPOHD table.
''' </summary>
Public Class clsMTAPOHD
    Inherits ClassBufferRecord

    Public Property sCode As String
    Public Property sStatus As String
    Public Property sComplete As String
    Public Property sByteAlign1 As String
    Public Property lPONum As Integer
    Public Property dPODate As Integer
    Public Property dLstInv As Integer
    Public Property dExpRecDate As Integer
    Public Property sSupName As String
    Public Property sSupPostCode As String
    Public Property sSupCountry As String
    Public Property sSupEmail As String
    Public Property sSupContact As String
    Public Property sSupECCode As String
    Public Property sShpCode As String
    Public Property sShpName As String
    ''' <summary>
    ''' 21-element shipping address array, indices 0 to 20, allocated for each record.
    ''' </summary>
    Public Property sShpAddr As String() = New String(20) {}
    Public Property sShpPostCode As String
    Public Property sShpCountry As String
    Public Property sShpEmail As String
    Public Property sShpContact As String
    Public Property sShpECCode As String
    Public Property iCopies As Short
    Public Property sDesc As String
    Public Property sSuppord As String
    Public Property sShipVia As String
    Public Property sVATType As String
    Public Property iDiscDays As Short
    Public Property sngDiscPerc As Single
    Public Property dInvDate As Integer
    Public Property sInvNum As String
    Public Property sngInvDiscPerc As Single
    Public Property iInvDiscDays As Short
    Public Property iISDelMode As Short
    Public Property sISDelTerms As String
    ''' <summary>
    ''' sApproved, cNetAmt and cVATAmt are each 21-element arrays, indices 0 to 20; cDiscAmt and
    ''' cDiscAblAmt after them are scalars.
    ''' </summary>
    Public Property sApproved As String() = New String(20) {}
    Public Property cNetAmt As Decimal() = New Decimal(20) {}
    Public Property cVATAmt As Decimal() = New Decimal(20) {}
    Public Property cDiscAmt As Decimal
    Public Property cDiscAblAmt As Decimal
    Public Property dDiscDue As Integer
    Public Property sCostCentre As String
    Public Property sGS As String
    Public Property cServAmt As Decimal
    Public Property dBatchDate As Integer
    Public Property lBatch As Integer
    Public Property sInvComplete As String
    Public Property sUserComplete As String
    Public Property sOrderedBy As String
    Public Property sChgWho As String
    Public Property dChgDate As Integer
    Public Property lEDIVersion As Integer
    Public Property cOrdAmt As Decimal
    Public Property sTagCode As String
    Public Property sDropShipToCustomer As String
    Public Property sDropShipCustCode As String
    Public Property dExpPayDate As Integer
    Public Property sUnused As String

End Class

''' <summary>
''' Engine of the MTAPRF table.
''' </summary>
Public Class MTAPRFFile
    Inherits ClassBufferFile(Of clsMTAPRF)

    Public Sub New()
        ' One compound key, sUserCode then sFormName.
        MyBase.New("MTAPRF", "sUserCode,sFormName")
    End Sub

End Class

''' <summary>
''' Record of the MTAPRF table.
''' </summary>
Public Class clsMTAPRF
    Inherits ClassBufferRecord

    Public Property sUserCode As String
    Public Property sFormName As String
    Public Property sRemember As String
    ''' <summary>
    ''' lControlType, lControlIndex and sControlValue all have 21 elements, indices 0 to 20, so any
    ''' index from 0 to 20 is valid in all three.
    ''' </summary>
    Public Property lControlType As Integer() = New Integer(20) {}
    Public Property lControlIndex As Integer() = New Integer(20) {}
    Public Property sControlValue As String() = New String(20) {}

End Class

''' <summary>
''' Engine of the MTAPROD table.
''' </summary>
Public Class MTAPRODFile
    Inherits ClassBufferFile(Of clsMTAPROD)

    Public Sub New()
        ' Nine keys. sCode is key 1 alone and ends keys 2, 6 and 8. sCategory is key 0 alone and
        ' leads key 2. Key 7 is lUniqueID.
        MyBase.New("MTAPROD", "sCategory", "sCode", "sCategory,sCode", "sDesc", "sBinNo", "sANACode", "sType,sCode", "lUniqueID", "sSuppCode,sCode")
    End Sub

End Class

''' <summary>
''' Record of the MTAPROD table.
''' </summary>
Public Class clsMTAPROD
    Inherits ClassBufferRecord

    Public Property sCategory As String
    Public Property sCode As String
    Public Property sType As String
    Public Property sDesc As String
    Public Property sDiscontinued As String
    Public Property iLastLead As Short
    Public Property iAvgLead As Short
    Public Property iTimeAvgCalc As Short
    Public Property iVATRate As Short
    Public Property sGS As String
    Public Property sSerialNo As String
    Public Property cStdCost As Decimal
    Public Property cAvgCost As Decimal
    Public Property cLastCost As Decimal
    Public Property cRetailPrice As Decimal
    ''' <summary>
    ''' sngStdDiscPerc, cQtyPrice and sngQtyBreak are each 21 elements long, indices 0 to 20, so one
    ''' index range is valid in all three.
    ''' </summary>
    Public Property sngStdDiscPerc As Single() = New Single(20) {}
    Public Property cQtyPrice As Decimal() = New Decimal(20) {}
    Public Property sngQtyBreak As Single() = New Single(20) {}
    Public Property sngQtyInStock As Single
    Public Property sngQtyOnSO As Single
    Public Property sngQtyOnPO As Single
    Public Property sngQtyOnBO As Single
    Public Property sngQtyAvail As Single
    Public Property sngQtyOnDisplay As Single
    Public Property sngQtyInQuarantine As Single
    Public Property dLastSale As Integer
    Public Property dLastReceipt As Integer
    Public Property dLastPurch As Integer
    Public Property lLastPONum As Integer
    Public Property dExpires As Integer
    Public Property sBinNo As String
    Public Property sSuppCode As String
    Public Property sSuppProdCode As String
    Public Property sSuppProdDesc As String
    Public Property sngSuppMinOrdQty As Single
    Public Property sAlternateProductCode As String
    Public Property sUnitType As String
    Public Property sUnitWeightDesc As String
    Public Property sngUnitQty As Single
    Public Property sngUnitWeight As Single
    Public Property sISCommCode As String
    Public Property sngISSuppUnits As Single
    Public Property sngReOrdLvl As Single
    Public Property sngReOrdQty As Single
    Public Property sANACode As String
    ''' <summary>
    ''' lSalesAcc and iSalesAccPerc have 21 elements each, as does sSalesDep a few fields on;
    ''' lCostAcc, lStockAcc, sCostDep and sStockDep are scalars.
    ''' </summary>
    Public Property lSalesAcc As Integer() = New Integer(20) {}
    Public Property iSalesAccPerc As Short() = New Short(20) {}
    Public Property sFreeSpace1 As String
    Public Property lCostAcc As Integer
    Public Property lStockAcc As Integer
    Public Property sSalesDep As String() = New String(20) {}
    Public Property sCostDep As String
    Public Property sStockDep As String
    Public Property sOrigin As String
    Public Property sCommission As String
    Public Property sIsRCSLItem As String
    Public Property dLstStTakeDate As Integer
    Public Property sLstStTakeBy As String
    Public Property sIncSSDReport As String
    ''' <summary>
    ''' The eight two-dimensional arrays from here to cValOut are each (4, 14): 5 × 15 = 75
    ''' elements, indices 0 to 4 and 0 to 14. This is the same shape as cSales and cCost on the
    ''' MTACCAT record ce.
    ''' </summary>
    Public Property sngQtyIn As Single(,) = New Single(4, 14) {}
    Public Property sngQtyOut As Single(,) = New Single(4, 14) {}
    Public Property sngQtySold As Single(,) = New Single(4, 14) {}
    Public Property cSales As Decimal(,) = New Decimal(4, 14) {}
    Public Property cCost As Decimal(,) = New Decimal(4, 14) {}
    Public Property cPurch As Decimal(,) = New Decimal(4, 14) {}
    Public Property cValIn As Decimal(,) = New Decimal(4, 14) {}
    Public Property cValOut As Decimal(,) = New Decimal(4, 14) {}
    Public Property sngYTDQtyIn As Single
    Public Property sngYTDQtyOut As Single
    Public Property sngYTDQtySold As Single
    Public Property cYTDSales As Decimal
    Public Property cYTDCost As Decimal
    Public Property cYTDPurch As Decimal
    Public Property cYTDValIn As Decimal
    Public Property cYTDValOut As Decimal
    Public Property sImagePath As String
    Public Property sUNSPSCNumber As String
    Public Property lVarNoteId As Integer
    Public Property lUniqueID As Integer

End Class

''' <summary>
''' Engine of the MTAPROF table.
''' </summary>
Public Class MTAPROFFile
    Inherits ClassBufferFile(Of clsMTAPROF)

    Public Sub New()
        ' One compound key, sUser then sProg.
        MyBase.New("MTAPROF", "sUser,sProg")
    End Sub

End Class

''' <summary>
''' Record of the MTAPROF table.
''' </summary>
Public Class clsMTAPROF
    Inherits ClassBufferRecord

    Public Property sUser As String
    Public Property sProg As String
    ''' <summary>
    ''' iTop and iLeft are Integer, while iWidth, iHeight and iWindowState are Short, so those three
    ''' hold only −32768 to 32767.
    ''' </summary>
    Public Property iTop As Integer
    Public Property iLeft As Integer
    Public Property iWidth As Short
    Public Property iHeight As Short
    Public Property iWindowState As Short
    Public Property sParmset As String
    Public Property sUnused As String
    ''' <summary>
    ''' lLngParm and sStrParm each have 21 elements, indices 0 to 20.
    ''' </summary>
    Public Property lLngParm As Integer() = New Integer(20) {}
    Public Property sStrParm As String() = New String(20) {}

End Class

''' <summary>
''' Engine of the MTAPROJ table.
''' </summary>
Public Class MTAPROJFile
    Inherits ClassBufferFile(Of clsMTAPROJ)

    Public Sub New()
        ' Four single-field keys: lUniqueID, sCode, lStatusID and sSLCode.
        MyBase.New("MTAPROJ", "lUniqueID", "sCode", "lStatusID", "sSLCode")
    End Sub

End Class

''' <summary>
''' Record of the MTAPROJ table.
''' </summary>
Public Class clsMTAPROJ
    Inherits ClassBufferRecord

    Public Property lUniqueID As Integer
    Public Property sCode As String
    Public Property sName As String
    Public Property sDescription As String
    Public Property lStatusID As Integer
    Public Property dStDate As Integer
    Public Property dEdDate As Integer
    Public Property sSLCode As String
    Public Property sCustOrdRef As String
    Public Property sAnalysis1 As String
    Public Property sAnalysis2 As String
    Public Property sAnalysis3 As String
    Public Property dLastBilled As Integer
    Public Property cBilledNet As Decimal
    Public Property cBilledVAT As Decimal
    Public Property cBilledTotal As Decimal
    Public Property cPriceQuoted As Decimal
    Public Property cProfitToDate As Decimal
    Public Property cTotalBudget As Decimal
    Public Property dLastCost As Integer
    Public Property cTotalCost As Decimal
    Public Property sSiteName As String
    Public Property sSitePostCode As String
    Public Property sSiteCountry As String
    Public Property sSiteContact As String
    Public Property sSiteTelNo As String
    Public Property sSiteFaxNo As String
    Public Property sSiteEmail As String
    ''' <summary>
    ''' cChgAmt and cRevAmt are each (4, 14): 5 × 15 = 75 Decimal elements, indices 0 to 4 by 0 to
    ''' 14.
    ''' </summary>
    Public Property cChgAmt As Decimal(,) = New Decimal(4, 14) {}
    Public Property cRevAmt As Decimal(,) = New Decimal(4, 14) {}
    Public Property lDefCostCodeID As Integer
    Public Property lVarNoteId As Integer
    Public Property sImagePath As String
    Public Property sUnused As String

End Class

''' <summary>
''' Engine of the MTAPRSUM table.
''' </summary>
Public Class MTAPRSUMFile
    Inherits ClassBufferFile(Of clsMTAPRSUM)

    Public Sub New()
        ' Four keys built from sPCode, sCategory and dPerStDate: dPerStDate ends keys 0 and 1 and
        ' leads keys 2 and 3.
        MyBase.New("MTAPRSUM", "sPCode,dPerStDate", "sCategory,sPCode,dPerStDate", "dPerStDate,sCategory,sPCode", "dPerStDate,sPCode")
    End Sub

End Class

''' <summary>
''' Record of the MTAPRSUM table.
''' </summary>
Public Class clsMTAPRSUM
    Inherits ClassBufferRecord

    Public Property sCategory As String
    Public Property sPCode As String
    Public Property dPerStDate As Integer
    ''' <summary>
    ''' cSales and cCosts each have 21 Decimal elements, indices 0 to 20; cBudget is a scalar.
    ''' </summary>
    Public Property cSales As Decimal() = New Decimal(20) {}
    Public Property cCosts As Decimal() = New Decimal(20) {}
    Public Property cBudget As Decimal
    Public Property iWorkDays As Short

End Class

''' <summary>
''' Engine of the MTAPRTOP table.
''' </summary>
Public Class MTAPRTOPFile
    Inherits ClassBufferFile(Of clsMTAPRTOP)

    Public Sub New()
        ' Laid out like the MTASPTOP engine: key 0 is sPRCode, and keys 1 to 4 each hold one of
        ' the four numeric totals alone. sUnused is in no key.
        MyBase.New("MTAPRTOP", "sPRCode", "sngYTDQty", "cYTDValue", "sngLifetimeQty", "cLifetimeValue")
    End Sub

End Class

''' <summary>
''' Record of the MTAPRTOP table.
''' </summary>
Public Class clsMTAPRTOP
    Inherits ClassBufferRecord

    Public Property sPRCode As String
    Public Property sngYTDQty As Single
    Public Property cYTDValue As Decimal
    Public Property sngLifetimeQty As Single
    Public Property cLifetimeValue As Decimal
    Public Property sUnused As String

End Class

''' <summary>
''' Engine of the MTAPTRN table.
''' </summary>
Public Class MTAPTRNFile
    Inherits ClassBufferFile(Of clsMTAPTRN)

    Public Sub New()
        ' Key 0 is lUniqueID and key 1 is lBatch. Key 2 is lResultCode then lBatch, and key 3 is
        ' sUserCode then dtTrxDateTime.
        MyBase.New("MTAPTRN", "lUniqueID", "lBatch", "lResultCode,lBatch", "sUserCode,dtTrxDateTime")
    End Sub

End Class

''' <summary>
''' Record of the MTAPTRN table.
''' </summary>
Public Class clsMTAPTRN
    Inherits ClassBufferRecord

    Public Property lUniqueID As Integer
    Public Property lBatch As Integer
    Public Property lResultCode As Integer
    Public Property sCardNo As String
    Public Property sCardType As String
    Public Property sVendorTrxGUID As String
    Public Property sAuthCode As String
    Public Property sStatus As String
    Public Property dtTrxDateTime As Double
    Public Property sWorkstationID As String
    Public Property sUserCode As String
    Public Property sProtxTrxGUID As String

End Class

''' <summary>
''' Engine of the MTAREC table.
''' </summary>
Public Class MTARECFile
    Inherits ClassBufferFile(Of clsMTAREC)

    Public Sub New()
        ' Key 1 is key 0 with iLine appended, so both begin sSource,sRefCode.
        MyBase.New("MTAREC", "sSource,sRefCode", "sSource,sRefCode,iLine")
    End Sub

End Class

''' <summary>
''' Record of the MTAREC table.
''' </summary>
Public Class clsMTAREC
    Inherits ClassBufferRecord

    Public Property sSource As String
    Public Property sRefCode As String
    Public Property iLine As Short
    Public Property sCode As String
    Public Property lNLAcct As Integer
    Public Property sNLDept As String
    Public Property sSubType As String
    Public Property dLastPost As Integer
    Public Property cAmt As Decimal
    Public Property cCost As Decimal
    Public Property sDesc As String
    ''' <summary>
    ''' 21-element Decimal array, indices 0 to 20.
    ''' </summary>
    Public Property cVATAmt As Decimal() = New Decimal(20) {}
    Public Property dChgDate As Integer
    Public Property iTimesPost As Short
    Public Property sWho As String
    Public Property sType As String
    Public Property iPeriod As Short
    Public Property sPerName As String
    Public Property sHENX As String
    Public Property sVATInput As String
    Public Property sCountry As String
    Public Property sVATNum As String
    Public Property sTrxRef As String
    Public Property iHeadLines As Short
    Public Property sReconciled As String
    Public Property sHeaderDesc As String
    Public Property sByteAlign As String
    Public Property cServAmt As Decimal
    Public Property sTagCode As String

End Class

''' <summary>
''' Engine of the MTARHDR table.
''' </summary>
Public Class MTARHDRFile
    Inherits ClassBufferFile(Of clsMTARHDR)

    Public Sub New()
        ' Key 0 is lUniqueID. Keys 1 and 2 both lead with sStatus, followed by dNextDue in key 1
        ' and iFrequency in key 2.
        MyBase.New("MTARHDR", "lUniqueID", "sStatus,dNextDue", "sStatus,iFrequency")
    End Sub

End Class

''' <summary>
''' Record of the MTARHDR table.
''' </summary>
Public Class clsMTARHDR
    Inherits ClassBufferRecord

    Public Property lUniqueID As Integer
    Public Property sSource As String
    Public Property sType As String
    Public Property sSubType As String
    Public Property sTrxRef As String
    Public Property cAmt As Decimal
    Public Property sCode As String
    Public Property iFromBankAcct As Short
    Public Property iFrequency As Short
    Public Property iMethod As Short
    Public Property dLastPosted As Integer
    Public Property dNextDue As Integer
    Public Property iToBankAcct As Short
    Public Property iTimesPosted As Short
    Public Property iTimesLeftToPost As Short
    Public Property sDesc As String
    Public Property sStatus As String
    Public Property sIR35Trx As String
    Public Property iFilterSourceID As Short
    Public Property iFilterTypeID As Short
    Public Property sProjectCode As String
    Public Property iTrxType As Short
    Public Property sMktCode As String
    Public Property sDelCode As String
    Public Property sSlsp As String
    Public Property sIsRetailOrder As String
    Public Property cMaxRCSLAmt As Decimal

End Class

''' <summary>
''' Engine of the MTARHIS table.
''' </summary>
Public Class MTARHISFile
    Inherits ClassBufferFile(Of clsMTARHIS)

    Public Sub New()
        ' One compound key, lUniqueID then dTrxPostDate.
        MyBase.New("MTARHIS", "lUniqueID,dTrxPostDate")
    End Sub

End Class

''' <summary>
''' Record of the MTARHIS table.
''' </summary>
Public Class clsMTARHIS
    Inherits ClassBufferRecord

    Public Property lUniqueID As Integer
    Public Property dTrxPostDate As Integer
    Public Property lBatchNo As Integer
    Public Property dWhoPostDate As Integer
    Public Property sWho As String

End Class

''' <summary>
''' Engine of the MTARIBD table.
''' </summary>
Public Class MTARIBDFile
    Inherits ClassBufferFile(Of clsMTARIBD)

    Public Sub New()
        ' The key string lUniqueID,iLine is identical to MTARTRNFile's.
        MyBase.New("MTARIBD", "lUniqueID,iLine")
    End Sub

End Class

''' <summary>
''' Record of the MTARIBD table.
''' </summary>
Public Class clsMTARIBD
    Inherits ClassBufferRecord

    Public Property lUniqueID As Integer
    Public Property iLine As Short
    Public Property sPCode As String
    Public Property sDesc As String
    Public Property sngQty As Single
    Public Property cUnitPrice As Decimal
    Public Property sngDiscPer As Single
    Public Property sIsRCSLItem As String

End Class

''' <summary>
''' Engine of the MTARLOG table.
''' </summary>
Public Class MTARLOGFile
    Inherits ClassBufferFile(Of clsMTARLOG)

    Public Sub New()
        MyBase.New("MTARLOG", "sSource,sRefCode", "sSource,sRefCode,dDate", "sSource,sDone,dDate,sRefCode")
    End Sub

End Class

''' <summary>
''' Record of the MTARLOG table.
''' </summary>
Public Class clsMTARLOG
    Inherits ClassBufferRecord

    Public Property sSource As String
    Public Property sRefCode As String
    Public Property dDate As Integer
    Public Property lBatch As Integer
    Public Property sDone As String
    Public Property sTagCode As String

End Class

''' <summary>
''' Engine of the MTARTRN table.
''' </summary>
Public Class MTARTRNFile
    Inherits ClassBufferFile(Of clsMTARTRN)

    Public Sub New()
        ' The same key string as MTARIBDFile: lUniqueID then iLine.
        MyBase.New("MTARTRN", "lUniqueID,iLine")
    End Sub

End Class

''' <summary>
''' Record of the MTARTRN table.
''' </summary>
Public Class clsMTARTRN
    Inherits ClassBufferRecord

    Public Property lUniqueID As Integer
    Public Property iLine As Short
    Public Property lNLAcct As Integer
    Public Property sNLDept As String
    Public Property sDesc As String
    Public Property cAmt As Decimal

End Class

''' <summary>
''' Engine of the MTARVAT table.
''' </summary>
Public Class MTARVATFile
    Inherits ClassBufferFile(Of clsMTARVAT)

    Public Sub New()
        ' A single key on lUniqueID.
        MyBase.New("MTARVAT", "lUniqueID")
    End Sub

End Class

''' <summary>
''' Record of the MTARVAT table.
''' </summary>
Public Class clsMTARVAT
    Inherits ClassBufferRecord

    Public Property lUniqueID As Integer
    Public Property cCostAmt As Decimal
    Public Property sYEN As String
    Public Property sCountry As String
    Public Property sVATNum As String
    Public Property cServAmt As Decimal
    ''' <summary>
    ''' cNetAmt and cVATAmt each have 21 elements, indices 0 to 20.
    ''' </summary>
    Public Property cNetAmt As Decimal() = New Decimal(20) {}
    Public Property cVATAmt As Decimal() = New Decimal(20) {}
    Public Property sIO As String
    Public Property sGS As String
    Public Property sHasRCSL As String
    Public Property sIsCISTransaction As String
    Public Property cRCSLAmt As Decimal
    Public Property cCISLabourAmt As Decimal
    Public Property cCISMaterialAmt As Decimal
    Public Property cCISOtherTaxableAmt As Decimal

End Class

''' <summary>
''' Engine of the MTASAUD table.
''' </summary>
Public Class MTASAUDFile
    Inherits ClassBufferFile(Of clsMTASAUD)

    Public Sub New()
        ' Four keys. Key 0 is lId,sType, where MTAVAUDFile's key 0 is lId alone; keys 1 to 3 match
        ' MTAVAUDFile's keys 1 to 3.
        MyBase.New("MTASAUD", "lId,sType", "sType,sUserCode,lId", "sType,sProgram,lId", "dtDateTime")
    End Sub

End Class

''' <summary>
''' Record of the MTASAUD table.
''' </summary>
Public Class clsMTASAUD
    Inherits ClassBufferRecord

    ''' <summary>
    ''' The same six properties, with the same names, types and order, as clsMTAVAUD.
    ''' </summary>
    Public Property lId As Integer
    Public Property dtDateTime As Double
    Public Property sUserCode As String
    Public Property sProgram As String
    Public Property sEvent As String
    Public Property sType As String

End Class

''' <summary>
''' Engine of the MTASCAT table.
''' </summary>
Public Class MTASCATFile
    Inherits ClassBufferFile(Of clsMTASCAT)

    Public Sub New()
        ' The same two key strings as the MTACCAT engine ci: key 0 is sCat and key 1 is
        ' sParent,sCat.
        MyBase.New("MTASCAT", "sCat", "sParent,sCat")
    End Sub

End Class

''' <summary>
''' Record of the MTASCAT table.
''' </summary>
Public Class clsMTASCAT
    Inherits ClassBufferRecord

    ''' <summary>
    ''' Shares sParent, sCat and sDesc with the MTACCAT record ce but has none of its (4, 14)
    ''' arrays.
    ''' </summary>
    Public Property sParent As String
    Public Property sCat As String
    Public Property sDesc As String
    Public Property cYTDPurch As Decimal
    Public Property lSuppliers As Integer

End Class

''' <summary>
''' Engine of the MTASKORD table.
''' </summary>
Public Class MTASKORDFile
    Inherits ClassBufferFile(Of clsMTASKORD)

    Public Sub New()
        ' One compound key, sCode then iLine.
        MyBase.New("MTASKORD", "sCode,iLine")
    End Sub

End Class

''' <summary>
''' Record of the MTASKORD table.
''' </summary>
Public Class clsMTASKORD
    Inherits ClassBufferRecord

    Public Property sCode As String
    Public Property sPCode As String
    Public Property sDesc As String
    Public Property iLine As Short
    Public Property sByteAlign As String
    Public Property sngQty As Single
    Public Property sngDiscPerc As Single

End Class

''' <summary>
''' Engine of the MTATODO table.
''' </summary>
Public Class MTATODOFile
    Inherits ClassBufferFile(Of clsMTATODO)

    Public Sub New()
        ' Four keys: lUniqueID; dDueDate alone; sOnHold,sComplete,dDueDate; and lBatch.
        MyBase.New("MTATODO", "lUniqueID", "dDueDate", "sOnHold,sComplete,dDueDate", "lBatch")
    End Sub

End Class

''' <summary>
''' Record of the MTATODO table.
''' </summary>
Public Class clsMTATODO
    Inherits ClassBufferRecord

    Public Property lUniqueID As Integer
    Public Property dDueDate As Integer
    Public Property lBatch As Integer
    Public Property sComplete As String
    Public Property sOnHold As String
    Public Property sNotes As String
    Public Property lVarNoteId As Integer

End Class

''' <summary>
''' Engine of the MTATRAD table.
''' </summary>
Public Class MTATRADFile
    Inherits ClassBufferFile(Of clsMTATRAD)

    Public Sub New()
        ' Six keys. sAD leads keys 0, 2, 3 and 4. Key 1 is lBatch and key 5 is lIntraKey.
        MyBase.New("MTATRAD", "sAD,lOrdNum,iOrdLine", "lBatch", "sAD,sCode", "sAD,sPeriod", "sAD,sGMV", "lIntraKey")
    End Sub

End Class

''' <summary>
''' Record of the MTATRAD table.
''' </summary>
Public Class clsMTATRAD
    Inherits ClassBufferRecord

    Public Property sRetDate As String
    Public Property iRetPage As Short
    Public Property iRetLine As Short
    Public Property sBranch As String
    Public Property sAD As String
    Public Property sCode As String
    Public Property sPeriod As String
    Public Property iOrdLine As Short
    Public Property lOrdNum As Integer
    Public Property lBatch As Integer
    Public Property lIntraKey As Integer
    Public Property sISCommCode As String
    Public Property sCurCode As String
    Public Property sCurSource As String
    Public Property sngRate As Single
    Public Property cAmt As Decimal
    Public Property cFAmt As Decimal
    Public Property cReval As Decimal
    Public Property cEMUAmt As Decimal
    Public Property sngEMURate As Single
    Public Property sDelTerms As String
    Public Property sTrxType1 As String
    Public Property lNetMass As Integer
    Public Property lISSuppUnits As Integer
    Public Property sTrxType2 As String
    Public Property sDestination As String
    Public Property sMode As String
    Public Property sOrigin As String
    Public Property lNoConsign As Integer
    Public Property sTradRef As String
    Public Property sDesc As String
    Public Property sInclSSD As String
    Public Property sngQty As Single
    Public Property sGMV As String
    Public Property dGMVDate As Integer
    Public Property dInvDate As Integer
    Public Property dChgDate As Integer
    Public Property sChgWho As String
    Public Property sUnused As String

End Class

''' <summary>
''' Engine of the MTATRN table.
''' </summary>
Public Class MTATRNFile
    Inherits ClassBufferFile(Of clsMTATRN)

    Public Sub New()
        ' Eight keys. lBatch is in keys 1 to 4: last in 1 and 2, first in 3 with iLinum, alone in
        ' 4. lNLAcct is in keys 1, 2, 5 and 7. Key 6 is sReconciled,sBankRef.
        MyBase.New("MTATRN", "lUniqueID", "sCode,lNLAcct,sNLDept,dBatchDate,lBatch", "lNLAcct,sNLDept,dBatchDate,lBatch", "lBatch,iLinum", "lBatch", "lNLAcct,sTrxRef,sCode", "sReconciled,sBankRef", "sCompleted,sCode,lNLAcct,dBatchDate")
    End Sub

End Class

''' <summary>
''' Record of the MTATRN table.
''' </summary>
Public Class clsMTATRN
    Inherits ClassBufferRecord

    Public Property lUniqueID As Integer
    Public Property sSource As String
    Public Property sType As String
    Public Property sSubType As String
    Public Property sCode As String
    Public Property lNLAcct As Integer
    Public Property sNLDept As String
    Public Property dBatchDate As Integer
    Public Property lBatch As Integer
    Public Property iLinum As Short
    Public Property sFlag1 As String
    Public Property sFlag2 As String
    Public Property cAmt As Decimal
    Public Property cRBal As Decimal
    Public Property sTrxRef As String
    Public Property sDesc As String
    Public Property sCompleted As String
    Public Property sWho As String
    Public Property dInvDate As Integer
    Public Property lOrdNum As Integer
    Public Property sGMV As String
    Public Property dChgDate As Integer
    Public Property sNoPmtAlloc As String
    Public Property sReconciled As String
    Public Property sBankRef As String
    Public Property iSeq As Short
    Public Property iMajVer As Short
    Public Property iMinVer As Short
    Public Property sProdVer As String
    Public Property sProjectCode As String
    Public Property dLstODueIntChg As Integer
    Public Property dDueDate As Integer
    Public Property cFCAmt As Decimal
    Public Property cFCRBal As Decimal
    Public Property sFCCode As String
    Public Property dblFCRate As Double

End Class

''' <summary>
''' Engine of the MTAVAT table.
''' </summary>
Public Class MTAVATFile
    Inherits ClassBufferFile(Of clsMTAVAT)

    Public Sub New()
        ' Six keys. Keys 0 to 4 are the same strings as MTACVATFile's keys 0 to 4; key 5 is
        ' sYEN,sECSLDate,sSource.
        MyBase.New("MTAVAT", "lBatch", "dBatchDate", "sYEN,sCountry,sVATNum", "sRetDate,dBatchDate", "sCurrent,lBatch", "sYEN,sECSLDate,sSource")
    End Sub

End Class

''' <summary>
''' Record of the MTAVAT table.
''' </summary>
Public Class clsMTAVAT
    Inherits ClassBufferRecord

    Public Property sCurrent As String
    Public Property sIndicator As String
    Public Property bSysCalced As Short
    Public Property lBatch As Integer
    Public Property sRetDate As String
    Public Property sECSLDate As String
    Public Property dBatchDate As Integer
    Public Property sIO As String
    Public Property sCode As String
    Public Property sTrxRef As String
    Public Property sSource As String
    Public Property sType As String
    Public Property cCost As Decimal
    Public Property sYEN As String
    Public Property sCountry As String
    Public Property sVATNum As String
    Public Property sGS As String
    Public Property sChgWho As String
    Public Property dChgDate As Integer
    Public Property cServiceAmt As Decimal
    ''' <summary>
    ''' cVATAmt and sngVatRate both have 21 elements, indices 0 to 20, as on clsMTACVAT.
    ''' </summary>
    Public Property cVATAmt As Decimal() = New Decimal(20) {}
    Public Property sngVatRate As Single() = New Single(20) {}
    Public Property lCVATBankAcc As Integer
    Public Property sCVATBankDep As String
    Public Property iCVATUnAllocRate As Short
    Public Property sHasRCSL As String
    Public Property sIsCISTransaction As String
    Public Property cCISLabourAmt As Decimal
    Public Property cCISMaterialAmt As Decimal
    Public Property cCISOtherTaxableAmt As Decimal
    Public Property cRCSLAmt As Decimal

End Class

''' <summary>
''' Engine of the MTAVATFR table.
''' </summary>
Public Class MTAVATFRFile
    Inherits ClassBufferFile(Of clsMTAVATFR)

    Public Sub New()
        ' A single key on dFromDate.
        MyBase.New("MTAVATFR", "dFromDate")
    End Sub

End Class

''' <summary>
''' Record of the MTAVATFR table.
''' </summary>
Public Class clsMTAVATFR
    Inherits ClassBufferRecord

    Public Property dFromDate As Integer
    Public Property sngFlatRatePerc As Single
    Public Property sUsedForSubmission As String
    Public Property sUnused As String

End Class

''' <summary>
''' Engine of the MTAVATR table.
''' </summary>
Public Class MTAVATRFile
    Inherits ClassBufferFile(Of clsMTAVATR)

    Public Sub New()
        ' A single key on the Short iNum.
        MyBase.New("MTAVATR", "iNum")
    End Sub

End Class

''' <summary>
''' Record of the MTAVATR table.
''' </summary>
Public Class clsMTAVATR
    Inherits ClassBufferRecord

    Public Property iNum As Short
    Public Property sBASDACode As String
    Public Property sngRate As Single
    Public Property lNLAcct As Integer
    Public Property sNLDept As String
    Public Property sDesc As String
    Public Property sIrlResale As String
    Public Property sInUse As String

End Class

''' <summary>
''' Engine of the MTAVATRT table.
''' </summary>
Public Class MTAVATRTFile
    Inherits ClassBufferFile(Of clsMTAVATRT)

    Public Sub New()
        ' Key 0 is lRecordId. Key 2 is key 1's sRefNum with sVATCancelled appended, the same
        ' pattern as MTAECSRTFile.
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
    ''' <summary>
    ''' cVATValuesAdjustment and cVATValuesSubmitted each have 21 elements, indices 0 to 20.
    ''' </summary>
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
    ''' <summary>
    ''' These three arrays have 21 elements each, indices 0 to 20, making five 21-element arrays on
    ''' this record in all.
    ''' </summary>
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
        ' Key 0 is lId alone; keys 1 to 3 are the same strings as MTASAUDFile's keys 1 to 3.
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
        ' A single key on sKey, the same key string as the clsMTCVER engine.
        MyBase.New("MTAVER", "sKey")
    End Sub

End Class

''' <summary>
''' Record of the MTAVER table.
''' </summary>
Public Class clsMTAVER
    Inherits ClassBufferRecord

    ''' <summary>
    ''' The first five properties match MTCVERData's in name, type and order. From sGUID on, this
    ''' record adds fields MTCVERData lacks, and both records end with sUnused.
    ''' </summary>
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
        ' Key 0 is dDate,lBatch, and key 2 is the same pair with sType appended. Key 1 is lBatch
        ' and key 3 is sType,dDate.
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
        ' A single key on sCompanyName.
        MyBase.New("MTCCENT", "sCompanyName")
    End Sub

End Class

''' <summary>
''' Record of the MTCCENT table.
''' </summary>
Public Class clsMTCCENT
    Inherits ClassBufferRecord

    Public Property sCompanyName As String
    ''' <summary>
    ''' 21-element address array, indices 0 to 20.
    ''' </summary>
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
    ''' <summary>
    ''' lSerialNum and lSerialNumUsage each have 21 elements, indices 0 to 20. The four TFB and TSB
    ''' serial fields after them are scalar Integers.
    ''' </summary>
    Public Property lSerialNum As Integer() = New Integer(20) {}
    Public Property lSerialNumUsage As Integer() = New Integer(20) {}
    Public Property sGUID As String
    Public Property lTFBSerialNum As Integer
    Public Property lTFBSerialNumUsage As Integer
    Public Property lTSBSerialNum As Integer
    Public Property lTSBSerialNumUsage As Integer

End Class
