Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the project table (MTAPROJ). The properties read and write the current record in mClass,
''' and database calls go through mFile.
''' </summary>
Public Class MTAPROJ
    Implements IMTAPROJ

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAPROJ

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAPROJFile

    ' Properties
    Public Property lUniqueID() As Integer Implements IMTAPROJ.lUniqueID
        Get
            ' The getter reads from mClass, which the constructor takes from mFile.ClassBuffer()
            ' and each Find and Insert call takes again, so the value belongs to the record
            ' fetched or inserted last. This is the field that SearchByKey0 and SearchByUniqueID
            ' take.
            lUniqueID = Me.mClass.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lUniqueID = Value
        End Set
    End Property
    ''' <summary>
    ''' sCode is the value that SearchByKey1 and SearchByCode take as their key.
    ''' </summary>
    Public Property sCode() As String Implements IMTAPROJ.sCode
        Get
            sCode = Me.mClass.sCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCode = Value
        End Set
    End Property
    Public Property sName() As String Implements IMTAPROJ.sName
        Get
            sName = Me.mClass.sName
        End Get
        Set(ByVal Value As String)
            Me.mClass.sName = Value
        End Set
    End Property
    Public Property sDescription() As String Implements IMTAPROJ.sDescription
        Get
            sDescription = Me.mClass.sDescription
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDescription = Value
        End Set
    End Property
    ''' <summary>
    ''' lStatusID is the key for SearchByKey2 and SearchByStatusID.
    ''' </summary>
    Public Property lStatusID() As Integer Implements IMTAPROJ.lStatusID
        Get
            lStatusID = Me.mClass.lStatusID
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lStatusID = Value
        End Set
    End Property
    ''' <summary>
    ''' The start date is held as a plain Integer and passed through unchanged; no date conversion
    ''' happens in this class, so callers must supply the stored form.
    ''' </summary>
    Public Property dStDate() As Integer Implements IMTAPROJ.dStDate
        Get
            dStDate = Me.mClass.dStDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dStDate = Value
        End Set
    End Property
    Public Property dEdDate() As Integer Implements IMTAPROJ.dEdDate
        Get
            dEdDate = Me.mClass.dEdDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dEdDate = Value
        End Set
    End Property
    ''' <summary>
    ''' sSLCode is the key for SearchByKey3 and SearchBySLCode.
    ''' </summary>
    Public Property sSLCode() As String Implements IMTAPROJ.sSLCode
        Get
            sSLCode = Me.mClass.sSLCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSLCode = Value
        End Set
    End Property
    Public Property sCustOrdRef() As String Implements IMTAPROJ.sCustOrdRef
        Get
            sCustOrdRef = Me.mClass.sCustOrdRef
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCustOrdRef = Value
        End Set
    End Property
    Public Property sAnalysis1() As String Implements IMTAPROJ.sAnalysis1
        Get
            sAnalysis1 = Me.mClass.sAnalysis1
        End Get
        Set(ByVal Value As String)
            Me.mClass.sAnalysis1 = Value
        End Set
    End Property
    Public Property sAnalysis2() As String Implements IMTAPROJ.sAnalysis2
        Get
            sAnalysis2 = Me.mClass.sAnalysis2
        End Get
        Set(ByVal Value As String)
            Me.mClass.sAnalysis2 = Value
        End Set
    End Property
    Public Property sAnalysis3() As String Implements IMTAPROJ.sAnalysis3
        Get
            sAnalysis3 = Me.mClass.sAnalysis3
        End Get
        Set(ByVal Value As String)
            Me.mClass.sAnalysis3 = Value
        End Set
    End Property
    Public Property dLastBilled() As Integer Implements IMTAPROJ.dLastBilled
        Get
            dLastBilled = Me.mClass.dLastBilled
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dLastBilled = Value
        End Set
    End Property
    ''' <summary>
    ''' MarshalAs Currency makes COM callers see this Decimal as an OLE Currency, a 64-bit integer
    ''' scaled by 10,000. Only four decimal places cross that boundary, and values beyond about ±922
    ''' trillion cannot be marshalled.
    ''' </summary>
    Public Property cBilledNet() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROJ.cBilledNet
        Get
            cBilledNet = Me.mClass.cBilledNet
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cBilledNet = Value
        End Set
    End Property
    Public Property cBilledVAT() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROJ.cBilledVAT
        Get
            cBilledVAT = Me.mClass.cBilledVAT
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cBilledVAT = Value
        End Set
    End Property
    ''' <summary>
    ''' Net, VAT and total are stored as separate fields, and nothing here derives one from the
    ''' others. Setting cBilledNet therefore leaves cBilledTotal as it was, and the caller must keep
    ''' the three consistent.
    ''' </summary>
    Public Property cBilledTotal() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROJ.cBilledTotal
        Get
            cBilledTotal = Me.mClass.cBilledTotal
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cBilledTotal = Value
        End Set
    End Property
    Public Property cPriceQuoted() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROJ.cPriceQuoted
        Get
            cPriceQuoted = Me.mClass.cPriceQuoted
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cPriceQuoted = Value
        End Set
    End Property
    Public Property cProfitToDate() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROJ.cProfitToDate
        Get
            cProfitToDate = Me.mClass.cProfitToDate
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cProfitToDate = Value
        End Set
    End Property
    Public Property cTotalBudget() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROJ.cTotalBudget
        Get
            cTotalBudget = Me.mClass.cTotalBudget
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cTotalBudget = Value
        End Set
    End Property
    Public Property dLastCost() As Integer Implements IMTAPROJ.dLastCost
        Get
            dLastCost = Me.mClass.dLastCost
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dLastCost = Value
        End Set
    End Property
    ''' <summary>
    ''' cTotalCost, cProfitToDate and cTotalBudget are independent stored values as well; no
    ''' property recomputes profit from cost or from the billed amounts.
    ''' </summary>
    Public Property cTotalCost() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROJ.cTotalCost
        Get
            cTotalCost = Me.mClass.cTotalCost
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cTotalCost = Value
        End Set
    End Property
    Public Property sSiteName() As String Implements IMTAPROJ.sSiteName
        Get
            sSiteName = Me.mClass.sSiteName
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSiteName = Value
        End Set
    End Property
    Public Property sSitePostCode() As String Implements IMTAPROJ.sSitePostCode
        Get
            sSitePostCode = Me.mClass.sSitePostCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSitePostCode = Value
        End Set
    End Property
    Public Property sSiteCountry() As String Implements IMTAPROJ.sSiteCountry
        Get
            sSiteCountry = Me.mClass.sSiteCountry
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSiteCountry = Value
        End Set
    End Property
    Public Property sSiteContact() As String Implements IMTAPROJ.sSiteContact
        Get
            sSiteContact = Me.mClass.sSiteContact
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSiteContact = Value
        End Set
    End Property
    Public Property sSiteTelNo() As String Implements IMTAPROJ.sSiteTelNo
        Get
            sSiteTelNo = Me.mClass.sSiteTelNo
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSiteTelNo = Value
        End Set
    End Property
    Public Property sSiteFaxNo() As String Implements IMTAPROJ.sSiteFaxNo
        Get
            sSiteFaxNo = Me.mClass.sSiteFaxNo
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSiteFaxNo = Value
        End Set
    End Property
    Public Property sSiteEmail() As String Implements IMTAPROJ.sSiteEmail
        Get
            sSiteEmail = Me.mClass.sSiteEmail
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSiteEmail = Value
        End Set
    End Property
    ''' <summary>
    ''' The amount is indexed by a year and a period enum. The pair goes to mClass unchanged, so
    ''' each combination addresses its own stored amount, and any range check happens inside
    ''' clsMTAPROJ.
    ''' </summary>
    Public Property cChgAmt(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROJ.cChgAmt
        Get
            cChgAmt = Me.mClass.cChgAmt(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cChgAmt(Year, Period) = Value
        End Set
    End Property
    ''' <summary>
    ''' cRevAmt uses the same year and period indexing as cChgAmt, but it reads and writes a
    ''' separate set of amounts.
    ''' </summary>
    Public Property cRevAmt(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPROJ.cRevAmt
        Get
            cRevAmt = Me.mClass.cRevAmt(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cRevAmt(Year, Period) = Value
        End Set
    End Property
    Public Property lDefCostCodeID() As Integer Implements IMTAPROJ.lDefCostCodeID
        Get
            lDefCostCodeID = Me.mClass.lDefCostCodeID
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lDefCostCodeID = Value
        End Set
    End Property
    Public Property lVarNoteId() As Integer Implements IMTAPROJ.lVarNoteId
        Get
            lVarNoteId = Me.mClass.lVarNoteId
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lVarNoteId = Value
        End Set
    End Property
    Public Property sImagePath() As String Implements IMTAPROJ.sImagePath
        Get
            sImagePath = Me.mClass.sImagePath
        End Get
        Set(ByVal Value As String)
            Me.mClass.sImagePath = Value
        End Set
    End Property
    ''' <summary>
    ''' sUnused stays readable and writable so that whatever the record holds there is kept when the
    ''' record is read and written back.
    ''' </summary>
    Public Property sUnused() As String Implements IMTAPROJ.sUnused
        Get
            sUnused = Me.mClass.sUnused
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUnused = Value
        End Set
    End Property

    ''' <summary>
    ''' mFile must exist before mClass because mClass is fetched from it. After construction the
    ''' properties work on that buffer even before Open, but no database call will succeed until
    ''' Open has run.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTAPROJFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    ''' <summary>
    ''' This is true only when the table length that mFile reports equals the length clsMTAPROJ
    ''' expects. For example, a file length of 512 against a record length of 510 gives False, which
    ''' shows that the record layout and the file do not match.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPROJ.RecordLengthIsValid
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    ''' <summary>
    ''' The Find, Insert, Update and Zap methods return only a Boolean, so the numeric status of a
    ''' failed call is read through this method.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTAPROJ.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    ''' <summary>
    ''' The new instance builds its own mFile and buffer in its constructor, and CopyFrom fills that
    ''' buffer from this one instead of sharing mClass. The result is returned through the IMTAPROJ
    ''' interface.
    ''' </summary>
    Public Function Clone() As IMTAPROJ Implements IMTAPROJ.Clone
        Dim NewTable As New MTAPROJ
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    ''' <summary>
    ''' The CRC is calculated over the current record in mClass, so values taken before and after
    ''' edits can be compared to spot a change.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAPROJ.CRC
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAPROJ.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ''' <summary>
    ''' Count, Length and TableName are all answered by mFile, so they describe the file that is
    ''' open, not the record in mClass.
    ''' </summary>
    ReadOnly Property Count() As Integer Implements IMTAPROJ.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAPROJ.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAPROJ.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    ''' <summary>
    ''' All four arguments are forwarded unchanged. By default the open mode is btrOpen.Normal and
    ''' no transaction ID is used.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAPROJ.Open
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAPROJ.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTAPROJ.SearchByKey0
        Me.mFile.SearchByKey0(lUniqueID)
    End Sub
    ''' <summary>
    ''' SearchByUniqueID has the same effect as SearchByKey0: both call mFile.SearchByKey0.
    ''' </summary>
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTAPROJ.SearchByUniqueID
        Me.mFile.SearchByKey0(lUniqueID)
    End Sub
    ''' <summary>
    ''' PopulateKey0 takes no arguments, so the key it builds comes from state held inside mFile.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAPROJ.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal sCode As String) Implements IMTAPROJ.SearchByKey1
        Me.mFile.SearchByKey1(sCode)
    End Sub
    ''' <summary>
    ''' SearchByCode is the named alias of SearchByKey1.
    ''' </summary>
    Public Sub SearchByCode(ByVal sCode As String) Implements IMTAPROJ.SearchByCode
        Me.mFile.SearchByKey1(sCode)
    End Sub
    Public Sub PopulateKey1() Implements IMTAPROJ.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    Public Sub SearchByKey2(ByVal lStatusID As Integer) Implements IMTAPROJ.SearchByKey2
        Me.mFile.SearchByKey2(lStatusID)
    End Sub
    Public Sub SearchByStatusID(ByVal lStatusID As Integer) Implements IMTAPROJ.SearchByStatusID
        ' SearchByStatusID is the named alias of SearchByKey2.
        Me.mFile.SearchByKey2(lStatusID)
    End Sub
    Public Sub PopulateKey2() Implements IMTAPROJ.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub
    Public Sub SearchByKey3(ByVal sSLCode As String) Implements IMTAPROJ.SearchByKey3
        Me.mFile.SearchByKey3(sSLCode)
    End Sub
    Public Sub SearchBySLCode(ByVal sSLCode As String) Implements IMTAPROJ.SearchBySLCode
        ' SearchBySLCode is the named alias of SearchByKey3.
        Me.mFile.SearchByKey3(sSLCode)
    End Sub
    Public Sub PopulateKey3() Implements IMTAPROJ.PopulateKey3
        Me.mFile.PopulateKey3()
    End Sub

    ''' <summary>
    ''' Each Find method passes LockType to mFile and only then takes mClass again, so the
    ''' properties show the record just fetched. mClass is taken again even when the call returns
    ''' False, so check the result before trusting the properties.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROJ.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROJ.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' FindLast and FindFirst follow the same pattern as the other Find methods: call mFile first,
    ''' then refresh mClass.
    ''' </summary>
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROJ.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROJ.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROJ.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' FindNext and FindPrevious follow the same pattern: the result comes from mFile, and mClass
    ''' is refreshed afterwards.
    ''' </summary>
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROJ.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROJ.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROJ.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' Update passes no record. It writes whatever mFile holds as its buffer, which is the buffer
    ''' mClass was last taken from.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAPROJ.Update
        Update = Me.mFile.Update()
    End Function
    ''' <summary>
    ''' Insert reuses InsertFromSimilarTable with this instance, so both inserts follow a single
    ''' path.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTAPROJ.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' The source record is cloned and handed to mFile as its buffer before the insert. Afterwards
    ''' mClass is taken from mFile again, so this instance's properties show the record just
    ''' inserted.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAPROJ) As Boolean Implements IMTAPROJ.InsertFromSimilarTable
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' Zap is forwarded to mFile, and its Boolean result is returned unchanged.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAPROJ.Zap
        Zap = Me.mFile.Zap()
    End Function
End Class
