' Wrap a Btrieve table object for the MTWTRAD record. Each property reads or writes one field of
' the record buffer, and the Btrieve members hand their work straight to the table object. The
' constructor creates that object and points m_Buffer at its buffer. After every Find call and
' after an insert, m_Buffer is fetched again from m_BtrTable.m_Buffer, so the properties show what
' the operation left there. Insert clones the buffer into the table object before writing, and
' Clone copies field values into a new instance that has not been opened.
Option Explicit On

Imports System.Runtime.InteropServices
Imports DalleNex.Constants

Public Class MTWTRAD
    Implements IMTWTRAD

#Region " Private Member Variables "
    'Variables to let us hook into Btrieve and suchlike
    Private m_BtrTable As Btrieve
    ''' <summary>
    ''' Current record buffer. Clone and InsertFromSimilarTable also reach it on other MTWTRAD
    ''' instances, and the Find methods and InsertFromSimilarTable take it again from m_BtrTable
    ''' after each call.
    ''' </summary>
    Friend m_Buffer As Td_MTWTRAD
#End Region

#Region " Constructor / Destructor "
    ''' <summary>
    '''   Constructor  
    ''' </summary>
    Public Sub New()

        ' Any exception raised while creating the Btrieve object or reading its buffer propagates
        ' to the caller, so construction either finishes with both fields set or does not
        ' complete.
        Try

            'Open the Btrieve DLL
            m_BtrTable = New Btrieve
            'Connect our data buffer to the mother data buffer
            m_Buffer = m_BtrTable.m_Buffer


        Catch excep As Exception

            Throw excep

        End Try


    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Each property in this region maps one-to-one onto the m_Buffer field of the same name;
    ''' getting or setting makes no Btrieve call, so a value set here stays in the buffer until an
    ''' operation such as Insert sends it.
    ''' </summary>
    Public Property sRetDate() As String Implements IMTWTRAD.sRetDate
        Get
            sRetDate = Me.m_Buffer.sRetDate
        End Get
        Set(ByVal Value As String)
            Me.m_Buffer.sRetDate = Value
        End Set
    End Property

    Public Property iRetPage() As Short Implements IMTWTRAD.iRetPage
        Get
            iRetPage = Me.m_Buffer.iRetPage
        End Get
        Set(ByVal Value As Short)
            Me.m_Buffer.iRetPage = Value
        End Set
    End Property

    Public Property iRetLine() As Short Implements IMTWTRAD.iRetLine
        Get
            iRetLine = Me.m_Buffer.iRetLine
        End Get
        Set(ByVal Value As Short)
            Me.m_Buffer.iRetLine = Value
        End Set
    End Property

    Public Property sBranch() As String Implements IMTWTRAD.sBranch
        Get
            sBranch = Me.m_Buffer.sBranch
        End Get
        Set(ByVal Value As String)
            Me.m_Buffer.sBranch = Value
        End Set
    End Property

    Public Property sAD() As String Implements IMTWTRAD.sAD
        Get
            sAD = Me.m_Buffer.sAD
        End Get
        Set(ByVal Value As String)
            Me.m_Buffer.sAD = Value
        End Set
    End Property

    Public Property sCode() As String Implements IMTWTRAD.sCode
        Get
            sCode = Me.m_Buffer.sCode
        End Get
        Set(ByVal Value As String)
            Me.m_Buffer.sCode = Value
        End Set
    End Property

    Public Property sPeriod() As String Implements IMTWTRAD.sPeriod
        Get
            sPeriod = Me.m_Buffer.sPeriod
        End Get
        Set(ByVal Value As String)
            Me.m_Buffer.sPeriod = Value
        End Set
    End Property

    Public Property iOrdLine() As Short Implements IMTWTRAD.iOrdLine
        Get
            iOrdLine = Me.m_Buffer.iOrdLine
        End Get
        Set(ByVal Value As Short)
            Me.m_Buffer.iOrdLine = Value
        End Set
    End Property

    Public Property lOrdNum() As Integer Implements IMTWTRAD.lOrdNum
        Get
            lOrdNum = Me.m_Buffer.lOrdNum
        End Get
        Set(ByVal Value As Integer)
            Me.m_Buffer.lOrdNum = Value
        End Set
    End Property

    Public Property lBatch() As Integer Implements IMTWTRAD.lBatch
        Get
            lBatch = Me.m_Buffer.lBatch
        End Get
        Set(ByVal Value As Integer)
            Me.m_Buffer.lBatch = Value
        End Set
    End Property

    Public Property lIntraKey() As Integer Implements IMTWTRAD.lIntraKey
        Get
            lIntraKey = Me.m_Buffer.lIntraKey
        End Get
        Set(ByVal Value As Integer)
            Me.m_Buffer.lIntraKey = Value
        End Set
    End Property

    Public Property sISCommCode() As String Implements IMTWTRAD.sISCommCode
        Get
            sISCommCode = Me.m_Buffer.sISCommCode
        End Get
        Set(ByVal Value As String)
            Me.m_Buffer.sISCommCode = Value
        End Set
    End Property

    Public Property sCurCode() As String Implements IMTWTRAD.sCurCode
        Get
            sCurCode = Me.m_Buffer.sCurCode
        End Get
        Set(ByVal Value As String)
            Me.m_Buffer.sCurCode = Value
        End Set
    End Property

    Public Property sCurSource() As String Implements IMTWTRAD.sCurSource
        Get
            sCurSource = Me.m_Buffer.sCurSource
        End Get
        Set(ByVal Value As String)
            Me.m_Buffer.sCurSource = Value
        End Set
    End Property

    ''' <summary>
    ''' Held as a 32-bit Single, which keeps about seven significant digits; a longer rate is
    ''' rounded on assignment.
    ''' </summary>
    Public Property sngRate() As Single Implements IMTWTRAD.sngRate
        Get
            sngRate = Me.m_Buffer.sngRate
        End Get
        Set(ByVal Value As Single)
            Me.m_Buffer.sngRate = Value
        End Set
    End Property

    ''' <summary>
    ''' Both the getter and the setter are marked for Currency marshaling, which scales by 10,000;
    ''' 9.5 is carried as 95000, and digits past the fourth decimal place are not kept.
    ''' </summary>
    Public Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTWTRAD.cAmt
        Get
            cAmt = Me.m_Buffer.cAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            Me.m_Buffer.cAmt = Value
        End Set
    End Property

    ''' <summary>
    ''' Same Currency handling as cAmt; cReval and cEMUAmt below follow it too.
    ''' </summary>
    Public Property cFAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTWTRAD.cFAmt
        Get
            cFAmt = Me.m_Buffer.cFAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            Me.m_Buffer.cFAmt = Value
        End Set
    End Property

    Public Property cReval() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTWTRAD.cReval
        Get
            cReval = Me.m_Buffer.cReval
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            Me.m_Buffer.cReval = Value
        End Set
    End Property

    Public Property cEMUAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTWTRAD.cEMUAmt
        Get
            cEMUAmt = Me.m_Buffer.cEMUAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            Me.m_Buffer.cEMUAmt = Value
        End Set
    End Property

    ''' <summary>
    ''' Another Single, with the same precision limits as sngRate.
    ''' </summary>
    Public Property sngEMURate() As Single Implements IMTWTRAD.sngEMURate
        Get
            sngEMURate = Me.m_Buffer.sngEMURate
        End Get
        Set(ByVal Value As Single)
            Me.m_Buffer.sngEMURate = Value
        End Set
    End Property

    Public Property sDelTerms() As String Implements IMTWTRAD.sDelTerms
        Get
            sDelTerms = Me.m_Buffer.sDelTerms
        End Get
        Set(ByVal Value As String)
            Me.m_Buffer.sDelTerms = Value
        End Set
    End Property

    Public Property sTrxType1() As String Implements IMTWTRAD.sTrxType1
        Get
            sTrxType1 = Me.m_Buffer.sTrxType1
        End Get
        Set(ByVal Value As String)
            Me.m_Buffer.sTrxType1 = Value
        End Set
    End Property

    Public Property lNetMass() As Integer Implements IMTWTRAD.lNetMass
        Get
            lNetMass = Me.m_Buffer.lNetMass
        End Get
        Set(ByVal Value As Integer)
            Me.m_Buffer.lNetMass = Value
        End Set
    End Property

    Public Property lISSuppUnits() As Integer Implements IMTWTRAD.lISSuppUnits
        Get
            lISSuppUnits = Me.m_Buffer.lISSuppUnits
        End Get
        Set(ByVal Value As Integer)
            Me.m_Buffer.lISSuppUnits = Value
        End Set
    End Property

    Public Property sTrxType2() As String Implements IMTWTRAD.sTrxType2
        Get
            sTrxType2 = Me.m_Buffer.sTrxType2
        End Get
        Set(ByVal Value As String)
            Me.m_Buffer.sTrxType2 = Value
        End Set
    End Property

    Public Property sDestination() As String Implements IMTWTRAD.sDestination
        Get
            sDestination = Me.m_Buffer.sDestination
        End Get
        Set(ByVal Value As String)
            Me.m_Buffer.sDestination = Value
        End Set
    End Property

    Public Property sMode() As String Implements IMTWTRAD.sMode
        Get
            sMode = Me.m_Buffer.sMode
        End Get
        Set(ByVal Value As String)
            Me.m_Buffer.sMode = Value
        End Set
    End Property

    Public Property sOrigin() As String Implements IMTWTRAD.sOrigin
        Get
            sOrigin = Me.m_Buffer.sOrigin
        End Get
        Set(ByVal Value As String)
            Me.m_Buffer.sOrigin = Value
        End Set
    End Property

    Public Property lNoConsign() As Integer Implements IMTWTRAD.lNoConsign
        Get
            lNoConsign = Me.m_Buffer.lNoConsign
        End Get
        Set(ByVal Value As Integer)
            Me.m_Buffer.lNoConsign = Value
        End Set
    End Property

    Public Property sTradRef() As String Implements IMTWTRAD.sTradRef
        Get
            sTradRef = Me.m_Buffer.sTradRef
        End Get
        Set(ByVal Value As String)
            Me.m_Buffer.sTradRef = Value
        End Set
    End Property

    Public Property sDesc() As String Implements IMTWTRAD.sDesc
        Get
            sDesc = Me.m_Buffer.sDesc
        End Get
        Set(ByVal Value As String)
            Me.m_Buffer.sDesc = Value
        End Set
    End Property

    Public Property sInclSSD() As String Implements IMTWTRAD.sInclSSD
        Get
            sInclSSD = Me.m_Buffer.sInclSSD
        End Get
        Set(ByVal Value As String)
            Me.m_Buffer.sInclSSD = Value
        End Set
    End Property

    ''' <summary>
    ''' Quantity is a Single too, so fractional quantities are allowed but are approximate.
    ''' </summary>
    Public Property sngQty() As Single Implements IMTWTRAD.sngQty
        Get
            sngQty = Me.m_Buffer.sngQty
        End Get
        Set(ByVal Value As Single)
            Me.m_Buffer.sngQty = Value
        End Set
    End Property

    Public Property sGMV() As String Implements IMTWTRAD.sGMV
        Get
            sGMV = Me.m_Buffer.sGMV
        End Get
        Set(ByVal Value As String)
            Me.m_Buffer.sGMV = Value
        End Set
    End Property

    ''' <summary>
    ''' Date fields are plain Integers, and the value passes through unchanged with no date
    ''' conversion.
    ''' </summary>
    Public Property dGMVDate() As Integer Implements IMTWTRAD.dGMVDate
        Get
            dGMVDate = Me.m_Buffer.dGMVDate
        End Get
        Set(ByVal Value As Integer)
            Me.m_Buffer.dGMVDate = Value
        End Set
    End Property

    Public Property dInvDate() As Integer Implements IMTWTRAD.dInvDate
        Get
            dInvDate = Me.m_Buffer.dInvDate
        End Get
        Set(ByVal Value As Integer)
            Me.m_Buffer.dInvDate = Value
        End Set
    End Property

    Public Property dChgDate() As Integer Implements IMTWTRAD.dChgDate
        Get
            dChgDate = Me.m_Buffer.dChgDate
        End Get
        Set(ByVal Value As Integer)
            Me.m_Buffer.dChgDate = Value
        End Set
    End Property

    Public Property sChgWho() As String Implements IMTWTRAD.sChgWho
        Get
            sChgWho = Me.m_Buffer.sChgWho
        End Get
        Set(ByVal Value As String)
            Me.m_Buffer.sChgWho = Value
        End Set
    End Property

    Public Property sUnused() As String Implements IMTWTRAD.sUnused
        Get
            sUnused = Me.m_Buffer.sUnused
        End Get
        Set(ByVal Value As String)
            Me.m_Buffer.sUnused = Value
        End Set
    End Property
#End Region

#Region " Btrieve Interaction "
    ''' <summary>
    '''   Checks whether the Record length is valid for this version of the record layout
    ''' </summary>
    ''' <returns>Boolean value</returns>
    Public Function RecordLengthIsValid() As Boolean Implements IMTWTRAD.RecordLengthIsValid

        ' True only when the file's record length equals the buffer size; for example, a length of
        ' 120 against a 120-byte buffer gives True, while 118 against 120 gives False.
        RecordLengthIsValid = (m_BtrTable.Length = m_Buffer.GetBufferSize())

    End Function

    ''' <summary>
    '''   Returns the last error associated with the last operation performed    
    ''' </summary>
    ''' <returns> Returns the last error associated with the last operation performed    </returns>
    Public Function GetLastError() As Integer Implements IMTWTRAD.GetLastError

        ' Reports the table object's last status, so it reflects whichever operation ran most
        ' recently through m_BtrTable, whichever method of this class started it.
        GetLastError = m_BtrTable.GetLastError()

    End Function

    ''' <summary>
    '''   Creates a copy of the Data buffer currently in use and returnsit as a new instance.
    ''' </summary>
    ''' <returns>A clone of this Btrieve object buffer</returns>
    Public Function Clone() As IMTWTRAD Implements IMTWTRAD.Clone

        ' The new instance builds its own Btrieve object in its constructor, and nothing here
        ' opens it, so the copy carries field values but no open file.
        Dim tmpNewClass As New MTWTRAD

        ' Field values are copied into the clone's existing buffer, so the two instances do not
        ' share one buffer.
        tmpNewClass.m_Buffer.PropertyValues.CopyFrom(m_Buffer.PropertyValues)

        Clone = tmpNewClass

    End Function

    ''' <summary>
    '''   CRC
    ''' </summary>
    Public Function CRC() As Integer Implements IMTWTRAD.CRC

        ' Computed from m_Buffer alone, so the result follows the field values and involves no
        ' call to the table object.
        CRC = m_Buffer.GetDurableInstanceLongHashCode()

    End Function

    ''' <summary>
    '''   Returns the name of the Target table
    ''' </summary>
    ''' <returns>Name of the table that this Class/Buffer interacts with.</returns>
    Public ReadOnly Property TableName() As String Implements IMTWTRAD.TableName

        Get

            ' TableName, Count and Length are read from m_BtrTable on every access and are not
            ' cached in this class.
            TableName = m_BtrTable.TableName

        End Get

    End Property

    ''' <summary>
    '''   Fetch the current record count on file.
    ''' </summary>
    ''' <returns>The current record count of the file</returns>
    Public ReadOnly Property Count() As Integer Implements IMTWTRAD.Count

        Get

            Count = m_BtrTable.Count

        End Get

    End Property

    ''' <summary>
    '''   Fetch the current Buffer length for this table definition
    ''' </summary>
    ''' <returns>The size of the current buffer length for this version of the table buffer.</returns>
    Public ReadOnly Property Length() As Integer Implements IMTWTRAD.Length

        Get

            ' RecordLengthIsValid compares this same value with the buffer's size.
            Length = m_BtrTable.Length

        End Get

    End Property


    ''' <summary>
    '''   ReIndex the underlying table,
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTWTRAD.ReIndex

        ' The table object's Boolean result is returned unchanged.
        ReIndex = m_BtrTable.ReIndex()

    End Function

    ''' <summary>
    '''   Opens a database table
    ''' </summary>
    ''' <remarks>
    '''   Open the Database file.
    ''' </remarks>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", _
                         Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean _
                            Implements IMTWTRAD.Open

        ' The extra parentheses pass DataPath as an expression value, so even a ByRef parameter on
        ' the callee could not write back into it.
        Open = m_BtrTable.Open((DataPath), FileName, OpenMode, TrxID)

    End Function

    Public Function Close() As Boolean Implements IMTWTRAD.Close

        Close = m_BtrTable.Close()

    End Function


    Public Sub SearchByKey0(ByVal sAD As String, ByVal sDestination As String, _
                            ByVal sISCommCode As String, ByVal sDelTerms As String, _
                            ByVal sTrxType1 As String, ByVal sTrxType2 As String, _
                            ByVal sMode As String, ByVal sOrigin As String) Implements IMTWTRAD.SearchByKey0

        ' All eight values are passed on in declaration order, which is the order the table
        ' object's SearchByKey0 receives them.
        m_BtrTable.SearchByKey0(sAD, sDestination, sISCommCode, sDelTerms, sTrxType1, sTrxType2, _
                                sMode, sOrigin)

    End Sub

    Public Sub SearchByADDestinationISCommCodeDelTermsTrxType1TrxType2ModeOrigin(ByVal sAD As String, ByVal sDestination As String, ByVal sISCommCode As String, ByVal sDelTerms As String, ByVal sTrxType1 As String, ByVal sTrxType2 As String, ByVal sMode As String, ByVal sOrigin As String) Implements IMTWTRAD.SearchByADDestinationISCommCodeDelTermsTrxType1TrxType2ModeOrigin

        ' Alias of SearchByKey0: same eight parameters, same call on the table object.
        m_BtrTable.SearchByKey0(sAD, sDestination, sISCommCode, sDelTerms, _
                sTrxType1, sTrxType2, sMode, sOrigin)

    End Sub

    Public Sub PopulateKey0() Implements IMTWTRAD.PopulateKey0

        ' Takes no values of its own; the table object works from what it currently holds.
        m_BtrTable.PopulateKey0()

    End Sub

    Public Sub SearchByKey1(ByVal sAD As String, ByVal sDestination As String, _
                            ByVal sISCommCode As String, ByVal sDelTerms As String, _
                            ByVal sTrxType1 As String, ByVal sTrxType2 As String, _
                            ByVal sMode As String) Implements IMTWTRAD.SearchByKey1

        ' Key 1 takes the first seven values of key 0, in the same order, and leaves out sOrigin.
        m_BtrTable.SearchByKey1(sAD, sDestination, sISCommCode, sDelTerms, sTrxType1, sTrxType2, _
                                 sMode)

    End Sub

    Public Sub SearchByADDestinationISCommCodeDelTermsTrxType1TrxType2Mode(ByVal sAD As String, ByVal sDestination As String, ByVal sISCommCode As String, ByVal sDelTerms As String, ByVal sTrxType1 As String, ByVal sTrxType2 As String, ByVal sMode As String) Implements IMTWTRAD.SearchByADDestinationISCommCodeDelTermsTrxType1TrxType2Mode

        ' Alias of SearchByKey1 with an identical call.
        m_BtrTable.SearchByKey1(sAD, sDestination, sISCommCode, sDelTerms, _
                 sTrxType1, sTrxType2, sMode)

    End Sub

    Public Sub PopulateKey1() Implements IMTWTRAD.PopulateKey1

        m_BtrTable.PopulateKey1()

    End Sub


    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean _
            Implements IMTWTRAD.FindLessOrEqual

        ' The lock type passes through unchanged; btrLock.None applies when the caller gives none.
        FindLessOrEqual = m_BtrTable.FindLessOrEqual(LockType)
        ' Fetch the buffer again, whether the find succeeded or failed, so the properties read
        ' what the table object now holds; every Find method below repeats this step.
        m_Buffer = m_BtrTable.m_Buffer

    End Function


    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean _
            Implements IMTWTRAD.FindLessThan

        FindLessThan = m_BtrTable.FindLessThan(LockType)
        m_Buffer = m_BtrTable.m_Buffer

    End Function


    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean _
            Implements IMTWTRAD.FindLast

        FindLast = m_BtrTable.FindLast(LockType)
        m_Buffer = m_BtrTable.m_Buffer

    End Function


    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean _
            Implements IMTWTRAD.FindPrevious

        FindPrevious = m_BtrTable.FindPrevious(LockType)
        m_Buffer = m_BtrTable.m_Buffer

    End Function


    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean _
            Implements IMTWTRAD.FindExact

        ' FindExact follows the same pattern: the result comes from the table object, then
        ' m_Buffer is refreshed.
        FindExact = m_BtrTable.FindExact(LockType)
        m_Buffer = m_BtrTable.m_Buffer

    End Function


    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean _
            Implements IMTWTRAD.FindNext

        FindNext = m_BtrTable.FindNext(LockType)
        m_Buffer = m_BtrTable.m_Buffer

    End Function


    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean _
            Implements IMTWTRAD.FindFirst

        FindFirst = m_BtrTable.FindFirst(LockType)
        m_Buffer = m_BtrTable.m_Buffer

    End Function


    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean _
            Implements IMTWTRAD.FindNearest

        FindNearest = m_BtrTable.FindNearest(LockType)
        m_Buffer = m_BtrTable.m_Buffer

    End Function

    Public Function Update() As Boolean Implements IMTWTRAD.Update

        ' Update hands over no buffer and does not refresh m_Buffer afterwards; the table object
        ' works with whatever m_BtrTable.m_Buffer holds at that moment.
        Update = m_BtrTable.Update()

    End Function

    Public Function Insert() As Boolean Implements IMTWTRAD.Insert

        ' Insert goes through the similar-table path with this instance as the source, so both
        ' routes share one write sequence.
        Insert = InsertFromSimilarTable(Me)

    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTWTRAD) As Boolean _
            Implements IMTWTRAD.InsertFromSimilarTable

        ' The table object's buffer is replaced with a clone of Table's buffer; passing another
        ' MTWTRAD therefore writes that instance's field values through this instance's open file.
        m_BtrTable.m_Buffer = Table.m_Buffer.Clone()

        ' The write happens only after the clone is in place, so the table object inserts the
        ' copied values.
        InsertFromSimilarTable = m_BtrTable.Insert()
        ' Point m_Buffer at the buffer the table object now holds, so later property reads and
        ' sets act on the inserted copy.
        m_Buffer = m_BtrTable.m_Buffer

    End Function
    Public Function Zap() As Boolean Implements IMTWTRAD.Zap

        ' The table object's Boolean result is returned as is.
        Zap = m_BtrTable.Zap()

    End Function
#End Region

End Class
