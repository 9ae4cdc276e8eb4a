Option Strict Off
Option Explicit On

''' <summary>
''' Engine of the MTWTRAD table (trade statistics work file), whose record is m_Buffer.
''' </summary>
Public Class Btrieve
    Inherits NumberedKeysTable(Of Td_MTWTRAD)

    Public Sub New()
        ' Two composite keys. Key 0 has eight fields ending in sOrigin, and key 1 has the same
        ' first seven fields without sOrigin, so records that differ only in sOrigin share key 1
        ' values.
        MyBase.New("MTWTRAD", "sAD,sDestination,sISCommCode,sDelTerms,sTrxType1,sTrxType2,sMode,sOrigin", "sAD,sDestination,sISCommCode,sDelTerms,sTrxType1,sTrxType2,sMode")
    End Sub

    ''' <summary>
    ''' Get returns Buf and Set assigns the value to Buf, so m_Buffer is the record the base table
    ''' works on. Nothing is written until Insert or Update.
    ''' </summary>
    Public Property m_Buffer() As Td_MTWTRAD
        Get
            Return Buf
        End Get
        Set(ByVal value As Td_MTWTRAD)
            Buf = value
        End Set
    End Property

End Class

''' <summary>
''' Record of the MTWTRAD table; PropertyValues is the record itself.
''' </summary>
Public Class Td_MTWTRAD
    Inherits BtrieveRecord

    Public Property sRetDate As String
    Public Property iRetPage As Short
    Public Property iRetLine As Short
    Public Property sBranch As String
    ''' <summary>
    ''' sAD is the first field of both keys.
    ''' </summary>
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
    ''' <summary>
    ''' sOrigin appears only in key 0, as its last field.
    ''' </summary>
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

    ''' <summary>
    ''' Returns this same instance typed as BtrieveRecord, so writes through PropertyValues change
    ''' this record.
    ''' </summary>
    Public ReadOnly Property PropertyValues() As BtrieveRecord
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Gives the base RecordLength as an Integer.
    ''' </summary>
    Public Function GetBufferSize() As Integer
        Return RecordLength
    End Function

    ''' <summary>
    ''' Returns the base CRC result for this record as an Integer.
    ''' </summary>
    Public Function GetDurableInstanceLongHashCode() As Integer
        Return CRC()
    End Function

End Class
