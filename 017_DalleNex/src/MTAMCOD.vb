Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the MTAMCOD table. The properties read and write the current record in mClass, and
''' database calls go through mFile.
''' </summary>
Public Class MTAMCOD
    Implements IMTAMCOD

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAMCOD

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAMCODFile

    ' Properties
    Public Property sCode() As String Implements IMTAMCOD.sCode
        Get
            ' Reads mClass, which is rebound to mFile.ClassBuffer() by the constructor, by each
            ' Find method and after an insert.
            sCode = Me.mClass.sCode
        End Get
        Set(ByVal Value As String)
            ' The setter only updates mClass; no call reaches mFile.
            Me.mClass.sCode = Value
        End Set
    End Property
    ''' <summary>
    ''' sGroup is the first part of key 1 and the middle part of key 2.
    ''' </summary>
    Public Property sGroup() As String Implements IMTAMCOD.sGroup
        Get
            sGroup = Me.mClass.sGroup
        End Get
        Set(ByVal Value As String)
            Me.mClass.sGroup = Value
        End Set
    End Property
    ''' <summary>
    ''' sSummary leads key 2, ahead of sGroup and sCode.
    ''' </summary>
    Public Property sSummary() As String Implements IMTAMCOD.sSummary
        Get
            sSummary = Me.mClass.sSummary
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSummary = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTAMCOD.sDesc
        Get
            sDesc = Me.mClass.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDesc = Value
        End Set
    End Property
    ''' <summary>
    ''' dEntered, dFirstSale and dLastSale are plain Integers here; this class passes them through
    ''' without conversion or checks.
    ''' </summary>
    Public Property dEntered() As Integer Implements IMTAMCOD.dEntered
        Get
            dEntered = Me.mClass.dEntered
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dEntered = Value
        End Set
    End Property
    Public Property dFirstSale() As Integer Implements IMTAMCOD.dFirstSale
        Get
            dFirstSale = Me.mClass.dFirstSale
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dFirstSale = Value
        End Set
    End Property
    Public Property dLastSale() As Integer Implements IMTAMCOD.dLastSale
        Get
            dLastSale = Me.mClass.dLastSale
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dLastSale = Value
        End Set
    End Property
    ''' <summary>
    ''' lOrders, like the cNet values below, is a single stored field; nothing here derives it from
    ''' the lFinOrders table.
    ''' </summary>
    Public Property lOrders() As Integer Implements IMTAMCOD.lOrders
        Get
            lOrders = Me.mClass.lOrders
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lOrders = Value
        End Set
    End Property
    ''' <summary>
    ''' The MarshalAs attribute affects only calls that cross into COM through IMTAMCOD: the Decimal
    ''' then travels as OLE CURRENCY, a 64-bit integer scaled by 10,000, so 1234.56 arrives as
    ''' 12345600. Inside .NET it stays a Decimal.
    ''' </summary>
    Public Property cNetSales() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMCOD.cNetSales
        Get
            cNetSales = Me.mClass.cNetSales
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cNetSales = Value
        End Set
    End Property
    Public Property cNetCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMCOD.cNetCosts
        Get
            cNetCosts = Me.mClass.cNetCosts
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cNetCosts = Value
        End Set
    End Property
    Public Property cFixCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMCOD.cFixCosts
        Get
            cFixCosts = Me.mClass.cFixCosts
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cFixCosts = Value
        End Set
    End Property
    ''' <summary>
    ''' sClosed, sReport, sIncBBF, sRunBal and sCalYr are strings passed through unchanged; this
    ''' class applies no validation to their contents.
    ''' </summary>
    Public Property sClosed() As String Implements IMTAMCOD.sClosed
        Get
            sClosed = Me.mClass.sClosed
        End Get
        Set(ByVal Value As String)
            Me.mClass.sClosed = Value
        End Set
    End Property
    Public Property sReport() As String Implements IMTAMCOD.sReport
        Get
            sReport = Me.mClass.sReport
        End Get
        Set(ByVal Value As String)
            Me.mClass.sReport = Value
        End Set
    End Property
    Public Property sIncBBF() As String Implements IMTAMCOD.sIncBBF
        Get
            sIncBBF = Me.mClass.sIncBBF
        End Get
        Set(ByVal Value As String)
            Me.mClass.sIncBBF = Value
        End Set
    End Property
    Public Property sRunBal() As String Implements IMTAMCOD.sRunBal
        Get
            sRunBal = Me.mClass.sRunBal
        End Get
        Set(ByVal Value As String)
            Me.mClass.sRunBal = Value
        End Set
    End Property
    Public Property sCalYr() As String Implements IMTAMCOD.sCalYr
        Get
            sCalYr = Me.mClass.sCalYr
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCalYr = Value
        End Set
    End Property
    Public Property sNotes() As String Implements IMTAMCOD.sNotes
        Get
            sNotes = Me.mClass.sNotes
        End Get
        Set(ByVal Value As String)
            Me.mClass.sNotes = Value
        End Set
    End Property
    ''' <summary>
    ''' Both indexes go straight to mClass.lFinOrders without range checks here, so the valid x and
    ''' y ranges and out-of-range behaviour belong to clsMTAMCOD; the three cFin properties below
    ''' follow the same pattern.
    ''' </summary>
    Public Property lFinOrders(ByVal x As Integer, ByVal y As Integer) As Integer Implements IMTAMCOD.lFinOrders
        Get
            lFinOrders = Me.mClass.lFinOrders(x, y)
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lFinOrders(x, y) = Value
        End Set
    End Property
    ''' <summary>
    ''' cFinSales joins the two-index pass-through with the same Currency marshaling as the
    ''' single-value money fields.
    ''' </summary>
    Public Property cFinSales(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMCOD.cFinSales
        Get
            cFinSales = Me.mClass.cFinSales(x, y)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cFinSales(x, y) = Value
        End Set
    End Property
    Public Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMCOD.cFinCosts
        Get
            cFinCosts = Me.mClass.cFinCosts(x, y)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cFinCosts(x, y) = Value
        End Set
    End Property
    Public Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMCOD.cFinFixed
        Get
            cFinFixed = Me.mClass.cFinFixed(x, y)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cFinFixed(x, y) = Value
        End Set
    End Property
    ''' <summary>
    ''' The YTD fields are stored separately from the lFin and cFin tables; nothing in this class
    ''' totals one into the other, so each is read and written on its own.
    ''' </summary>
    Public Property lYTDFinOrders() As Integer Implements IMTAMCOD.lYTDFinOrders
        Get
            lYTDFinOrders = Me.mClass.lYTDFinOrders
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lYTDFinOrders = Value
        End Set
    End Property
    Public Property cYTDFinSales() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMCOD.cYTDFinSales
        Get
            cYTDFinSales = Me.mClass.cYTDFinSales
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cYTDFinSales = Value
        End Set
    End Property
    Public Property cYTDFinCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMCOD.cYTDFinCosts
        Get
            cYTDFinCosts = Me.mClass.cYTDFinCosts
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cYTDFinCosts = Value
        End Set
    End Property
    Public Property cYTDFinFixed() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMCOD.cYTDFinFixed
        Get
            cYTDFinFixed = Me.mClass.cYTDFinFixed
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cYTDFinFixed = Value
        End Set
    End Property
    ''' <summary>
    ''' lActivityType and sMediaCode are plain pass-through fields and take part in no key this
    ''' class searches on.
    ''' </summary>
    Public Property lActivityType() As Integer Implements IMTAMCOD.lActivityType
        Get
            lActivityType = Me.mClass.lActivityType
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lActivityType = Value
        End Set
    End Property
    Public Property sMediaCode() As String Implements IMTAMCOD.sMediaCode
        Get
            sMediaCode = Me.mClass.sMediaCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sMediaCode = Value
        End Set
    End Property

    ''' <summary>
    ''' The constructor binds mClass to the new MTAMCODFile's buffer, so every property works before
    ''' any Find has run.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTAMCODFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    ''' <summary>
    ''' Returns True only when mFile.Length equals mClass.RecordLength; for example 512 and 512
    ''' match, while 510 against 512 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAMCOD.RecordLengthIsValid
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAMCOD.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    ''' <summary>
    ''' The new instance's mClass belongs to its own MTAMCODFile and CopyFrom fills it from this
    ''' record, so the clone reads the same values through a separate file object.
    ''' </summary>
    Public Function Clone() As IMTAMCOD Implements IMTAMCOD.Clone
        Dim NewTable As New MTAMCOD
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    ''' <summary>
    ''' The CRC comes from mClass as currently held, so setter changes not yet saved alter it.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAMCOD.CRC
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAMCOD.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ''' <summary>
    ''' Count, like TableName and Length, is read from mFile on each call rather than kept here.
    ''' </summary>
    ReadOnly Property Count() As Integer Implements IMTAMCOD.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAMCOD.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    ''' <summary>
    ''' ReIndex forwards to mFile and returns its Boolean; mClass is left alone.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTAMCOD.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    ''' <summary>
    ''' All four arguments reach mFile.Open unchanged; omitted ones default to btrOpen.Normal and
    ''' eTrxIDs.eTrxNone.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAMCOD.Open
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAMCOD.Close
        Close = Me.mFile.Close
    End Function
    ''' <summary>
    ''' Key 0 is sCode alone, and SearchByCode makes the same call. No Search method loads a record
    ''' or touches mClass; mClass changes only when a Find method runs afterwards.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sCode As String) Implements IMTAMCOD.SearchByKey0
        Me.mFile.SearchByKey0(sCode)
    End Sub
    Public Sub SearchByCode(ByVal sCode As String) Implements IMTAMCOD.SearchByCode
        Me.mFile.SearchByKey0(sCode)
    End Sub
    Public Sub PopulateKey0() Implements IMTAMCOD.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    ''' <summary>
    ''' Key 1 takes sGroup then sCode, and SearchByGroupCode is the same call under another name.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sGroup As String, ByVal sCode As String) Implements IMTAMCOD.SearchByKey1
        Me.mFile.SearchByKey1(sGroup, sCode)
    End Sub
    Public Sub SearchByGroupCode(ByVal sGroup As String, ByVal sCode As String) Implements IMTAMCOD.SearchByGroupCode
        Me.mFile.SearchByKey1(sGroup, sCode)
    End Sub
    Public Sub PopulateKey1() Implements IMTAMCOD.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    ''' <summary>
    ''' Key 2 takes sSummary, sGroup and sCode in that order; each key here ends with sCode, and key
    ''' 2 extends key 1 by putting sSummary in front.
    ''' </summary>
    Public Sub SearchByKey2(ByVal sSummary As String, ByVal sGroup As String, ByVal sCode As String) Implements IMTAMCOD.SearchByKey2
        Me.mFile.SearchByKey2(sSummary, sGroup, sCode)
    End Sub
    Public Sub SearchBySummaryGroupCode(ByVal sSummary As String, ByVal sGroup As String, ByVal sCode As String) Implements IMTAMCOD.SearchBySummaryGroupCode
        Me.mFile.SearchByKey2(sSummary, sGroup, sCode)
    End Sub
    Public Sub PopulateKey2() Implements IMTAMCOD.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub

    ''' <summary>
    ''' Every Find method hands back mFile's result and then rebinds mClass to mFile.ClassBuffer(),
    ''' even on False, so after any find mClass is whatever that call returns at that moment.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMCOD.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMCOD.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMCOD.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMCOD.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMCOD.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMCOD.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMCOD.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMCOD.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' Update returns mFile.Update() and, unlike Insert, gives mFile no buffer and leaves mClass
    ''' bound as before.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAMCOD.Update
        Update = Me.mFile.Update()
    End Function
    ''' <summary>
    ''' Insert delegates to InsertFromSimilarTable with Me as the source table.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTAMCOD.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' The source record is cloned before SetClassBuffer, so the source's mClass field stays as it
    ''' was even when the source is Me; once the insert returns, success or not, mClass is rebound
    ''' to mFile's buffer.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAMCOD) As Boolean Implements IMTAMCOD.InsertFromSimilarTable
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' Zap returns mFile's result; mClass is not rebound.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAMCOD.Zap
        Zap = Me.mFile.Zap()
    End Function
End Class
