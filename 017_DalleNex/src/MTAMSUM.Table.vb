Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the MTAMSUM table. The properties read and write the current record in mClass, and
''' database calls go through mFile.
''' </summary>
Public Class MTAMSUM
    Implements IMTAMSUM

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAMSUM

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAMSUMFile

    ' Properties
    Public Property sSummary() As String Implements IMTAMSUM.sSummary
        Get
            ' Each property reads or writes the matching member of mClass directly. Nothing here
            ' validates a value or writes it to the table; that happens only through Update or
            ' Insert.
            sSummary = Me.mClass.sSummary
        End Get
        Set(ByVal Value As String)
            ' A value set here lives in mClass until the next Find or insert reassigns mClass from
            ' mFile. After that it may no longer be what the property returns.
            Me.mClass.sSummary = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTAMSUM.sDesc
        Get
            sDesc = Me.mClass.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDesc = Value
        End Set
    End Property
    ''' <summary>
    ''' lOrders and lGroups are stored counts. Nothing in this class recalculates them from other
    ''' tables.
    ''' </summary>
    Public Property lOrders() As Integer Implements IMTAMSUM.lOrders
        Get
            lOrders = Me.mClass.lOrders
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lOrders = Value
        End Set
    End Property
    ''' <summary>
    ''' The Currency marshalling attribute exposes this Decimal to COM as a 64-bit integer scaled by
    ''' 10,000. Only four decimal places survive that form, so 10.12345 cannot be carried exactly.
    ''' </summary>
    Public Property cNetSales() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMSUM.cNetSales
        Get
            cNetSales = Me.mClass.cNetSales
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cNetSales = Value
        End Set
    End Property
    Public Property cNetCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMSUM.cNetCosts
        Get
            cNetCosts = Me.mClass.cNetCosts
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cNetCosts = Value
        End Set
    End Property
    Public Property cFixCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMSUM.cFixCosts
        Get
            cFixCosts = Me.mClass.cFixCosts
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cFixCosts = Value
        End Set
    End Property
    Public Property sClosed() As String Implements IMTAMSUM.sClosed
        Get
            sClosed = Me.mClass.sClosed
        End Get
        Set(ByVal Value As String)
            Me.mClass.sClosed = Value
        End Set
    End Property
    Public Property sReport() As String Implements IMTAMSUM.sReport
        Get
            sReport = Me.mClass.sReport
        End Get
        Set(ByVal Value As String)
            Me.mClass.sReport = Value
        End Set
    End Property
    Public Property sIncBBF() As String Implements IMTAMSUM.sIncBBF
        Get
            sIncBBF = Me.mClass.sIncBBF
        End Get
        Set(ByVal Value As String)
            Me.mClass.sIncBBF = Value
        End Set
    End Property
    Public Property sRunBal() As String Implements IMTAMSUM.sRunBal
        Get
            sRunBal = Me.mClass.sRunBal
        End Get
        Set(ByVal Value As String)
            Me.mClass.sRunBal = Value
        End Set
    End Property
    Public Property sUnused() As String Implements IMTAMSUM.sUnused
        Get
            sUnused = Me.mClass.sUnused
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUnused = Value
        End Set
    End Property
    Public Property sNotes() As String Implements IMTAMSUM.sNotes
        Get
            sNotes = Me.mClass.sNotes
        End Get
        Set(ByVal Value As String)
            Me.mClass.sNotes = Value
        End Set
    End Property
    ''' <summary>
    ''' x and y are forwarded to mClass in that order with no range check here. cFinCosts and
    ''' cFinFixed below take their indexes the same way.
    ''' </summary>
    Public Property cFinSales(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMSUM.cFinSales
        Get
            cFinSales = Me.mClass.cFinSales(x, y)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cFinSales(x, y) = Value
        End Set
    End Property
    Public Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMSUM.cFinCosts
        Get
            cFinCosts = Me.mClass.cFinCosts(x, y)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cFinCosts(x, y) = Value
        End Set
    End Property
    Public Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMSUM.cFinFixed
        Get
            cFinFixed = Me.mClass.cFinFixed(x, y)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cFinFixed(x, y) = Value
        End Set
    End Property
    Public Property sRecalc() As String Implements IMTAMSUM.sRecalc
        Get
            sRecalc = Me.mClass.sRecalc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sRecalc = Value
        End Set
    End Property
    ''' <summary>
    ''' The YTD fields are stored on their own. This class never derives them from the two-index
    ''' cFin values.
    ''' </summary>
    Public Property lYTDFinOrders() As Integer Implements IMTAMSUM.lYTDFinOrders
        Get
            lYTDFinOrders = Me.mClass.lYTDFinOrders
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lYTDFinOrders = Value
        End Set
    End Property
    Public Property cYTDFinSales() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMSUM.cYTDFinSales
        Get
            cYTDFinSales = Me.mClass.cYTDFinSales
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cYTDFinSales = Value
        End Set
    End Property
    Public Property cYTDFinCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMSUM.cYTDFinCosts
        Get
            cYTDFinCosts = Me.mClass.cYTDFinCosts
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cYTDFinCosts = Value
        End Set
    End Property
    Public Property cYTDFinFixed() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMSUM.cYTDFinFixed
        Get
            cYTDFinFixed = Me.mClass.cYTDFinFixed
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cYTDFinFixed = Value
        End Set
    End Property
    Public Property lGroups() As Integer Implements IMTAMSUM.lGroups
        Get
            lGroups = Me.mClass.lGroups
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lGroups = Value
        End Set
    End Property

    ''' <summary>
    ''' mFile must be created first because mClass is taken from it. Without this the properties
    ''' would all reference a null mClass.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTAMSUMFile
        ' Properties can be used as soon as the object exists, before Open is called, because
        ' mClass is already assigned here.
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAMSUM.RecordLengthIsValid
        ' The result is True only for an exact match. A file Length of 128 against a RecordLength
        ' of 120, for example, gives False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAMSUM.GetLastError
        ' The Boolean database calls carry no reason for a failure. This exposes mFile's own error
        ' code.
        GetLastError = Me.mFile.GetLastError()
    End Function

    ''' <summary>
    ''' The returned table has its own MTAMSUMFile from its constructor and is handed back as
    ''' IMTAMSUM.
    ''' </summary>
    Public Function Clone() As IMTAMSUM Implements IMTAMSUM.Clone
        Dim NewTable As New MTAMSUM
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAMSUM.CRC
        ' Computed from mClass as it stands, so property changes not yet written by Update are
        ' included.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAMSUM.TableName
        Get
            ' TableName, Count and Length are fetched from mFile each time and never stored here.
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAMSUM.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAMSUM.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAMSUM.ReIndex
        ' ReIndex leaves mClass unchanged whatever mFile reports.
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAMSUM.Open
        ' All four arguments go to mFile unchanged. An omitted FileName is an empty string,
        ' OpenMode defaults to Normal and TrxID to eTrxNone.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAMSUM.Close
        ' Closing does not clear mClass, so the properties still read that buffer.
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal sSummary As String) Implements IMTAMSUM.SearchByKey0
        ' SearchByKey0 and SearchBySummary both reach mFile.SearchByKey0 with the same value. They
        ' return nothing and do not reassign mClass.
        Me.mFile.SearchByKey0(sSummary)
    End Sub
    Public Sub SearchBySummary(ByVal sSummary As String) Implements IMTAMSUM.SearchBySummary
        Me.mFile.SearchByKey0(sSummary)
    End Sub
    Public Sub PopulateKey0() Implements IMTAMSUM.PopulateKey0
        ' No arguments are passed, so what PopulateKey0 prepares depends on mFile's state alone.
        Me.mFile.PopulateKey0()
    End Sub

    ''' <summary>
    ''' Each Find method calls mFile with the given lock type, btrLock.None by default, and then
    ''' reassigns mClass from mFile.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMSUM.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        ' The reassignment runs even when the Find returned False, so the properties then show
        ' whatever buffer mFile holds after the failed call.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMSUM.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMSUM.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMSUM.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMSUM.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMSUM.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMSUM.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMSUM.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTAMSUM.Update
        ' Update does not reassign mClass afterwards. It relies on whatever buffer mFile currently
        ' holds.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAMSUM.Insert
        ' Insert delegates to InsertFromSimilarTable with Me as the source, so there is one insert
        ' path.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAMSUM) As Boolean Implements IMTAMSUM.InsertFromSimilarTable
        ' The file is handed Table.mClass.Clone, not the source's mClass object, and inserts from
        ' that.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' mClass is then taken from mFile, so this instance reads the file's buffer even when
        ' Table was a different instance.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAMSUM.Zap
        ' Zap's Boolean comes directly from mFile. mClass is left as it was.
        Zap = Me.mFile.Zap()
    End Function
End Class
