Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the MTAMGRP table. The properties read and write the current record in mClass, and
''' database calls go through mFile.
''' </summary>
Public Class MTAMGRP
    Implements IMTAMGRP

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAMGRP

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAMGRPFile

    ' Properties
    Public Property sGroup() As String Implements IMTAMGRP.sGroup
        Get
            ' Every property in this class passes straight through to the record object in mClass,
            ' with no validation or conversion. A value set here only reaches the table when
            ' Update or Insert is called later.
            sGroup = Me.mClass.sGroup
        End Get
        Set(ByVal Value As String)
            ' The setter changes mClass only. The Find and insert methods reassign mClass from
            ' mFile afterwards, so a value set before one of those calls may not be what the
            ' property returns after it.
            Me.mClass.sGroup = Value
        End Set
    End Property
    Public Property sSummary() As String Implements IMTAMGRP.sSummary
        Get
            sSummary = Me.mClass.sSummary
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSummary = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTAMGRP.sDesc
        Get
            sDesc = Me.mClass.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDesc = Value
        End Set
    End Property
    ''' <summary>
    ''' dEntered, dFirstSale and dLastSale are held as Integer, not a date type. Any encoding of the
    ''' date inside that number is left to mClass and its callers.
    ''' </summary>
    Public Property dEntered() As Integer Implements IMTAMGRP.dEntered
        Get
            dEntered = Me.mClass.dEntered
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dEntered = Value
        End Set
    End Property
    Public Property dFirstSale() As Integer Implements IMTAMGRP.dFirstSale
        Get
            dFirstSale = Me.mClass.dFirstSale
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dFirstSale = Value
        End Set
    End Property
    Public Property dLastSale() As Integer Implements IMTAMGRP.dLastSale
        Get
            dLastSale = Me.mClass.dLastSale
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dLastSale = Value
        End Set
    End Property
    ''' <summary>
    ''' lOrders is a stored field. Nothing in this class recounts it from other records.
    ''' </summary>
    Public Property lOrders() As Integer Implements IMTAMGRP.lOrders
        Get
            lOrders = Me.mClass.lOrders
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lOrders = Value
        End Set
    End Property
    ''' <summary>
    ''' The MarshalAs Currency attribute makes COM callers see this Decimal as an OLE Currency, a
    ''' 64-bit integer scaled by 10,000. A value with more than four decimal places, such as
    ''' 1.23456, cannot be represented exactly on that side.
    ''' </summary>
    Public Property cNetSales() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMGRP.cNetSales
        Get
            cNetSales = Me.mClass.cNetSales
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cNetSales = Value
        End Set
    End Property
    Public Property cNetCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMGRP.cNetCosts
        Get
            cNetCosts = Me.mClass.cNetCosts
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cNetCosts = Value
        End Set
    End Property
    Public Property cFixCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMGRP.cFixCosts
        Get
            cFixCosts = Me.mClass.cFixCosts
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cFixCosts = Value
        End Set
    End Property
    ''' <summary>
    ''' The index x goes to mClass unchanged and is not checked here. Its valid range, and what
    ''' happens on an out-of-range value, are decided by mClass.cCostAmts.
    ''' </summary>
    Public Property cCostAmts(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMGRP.cCostAmts
        Get
            cCostAmts = Me.mClass.cCostAmts(x)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cCostAmts(x) = Value
        End Set
    End Property
    Public Property sClosed() As String Implements IMTAMGRP.sClosed
        Get
            sClosed = Me.mClass.sClosed
        End Get
        Set(ByVal Value As String)
            Me.mClass.sClosed = Value
        End Set
    End Property
    Public Property sReport() As String Implements IMTAMGRP.sReport
        Get
            sReport = Me.mClass.sReport
        End Get
        Set(ByVal Value As String)
            Me.mClass.sReport = Value
        End Set
    End Property
    Public Property sIncBBF() As String Implements IMTAMGRP.sIncBBF
        Get
            sIncBBF = Me.mClass.sIncBBF
        End Get
        Set(ByVal Value As String)
            Me.mClass.sIncBBF = Value
        End Set
    End Property
    Public Property sRunBal() As String Implements IMTAMGRP.sRunBal
        Get
            sRunBal = Me.mClass.sRunBal
        End Get
        Set(ByVal Value As String)
            Me.mClass.sRunBal = Value
        End Set
    End Property
    Public Property sCalYr() As String Implements IMTAMGRP.sCalYr
        Get
            sCalYr = Me.mClass.sCalYr
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCalYr = Value
        End Set
    End Property
    Public Property sNotes() As String Implements IMTAMGRP.sNotes
        Get
            sNotes = Me.mClass.sNotes
        End Get
        Set(ByVal Value As String)
            Me.mClass.sNotes = Value
        End Set
    End Property
    ''' <summary>
    ''' Both indexes reach mClass.lFinOrders in the same order, x first and then y. cFinSales,
    ''' cFinCosts and cFinFixed below follow the same two-index pattern, with no bounds checks in
    ''' this class.
    ''' </summary>
    Public Property lFinOrders(ByVal x As Integer, ByVal y As Integer) As Integer Implements IMTAMGRP.lFinOrders
        Get
            lFinOrders = Me.mClass.lFinOrders(x, y)
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lFinOrders(x, y) = Value
        End Set
    End Property
    Public Property cFinSales(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMGRP.cFinSales
        Get
            cFinSales = Me.mClass.cFinSales(x, y)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cFinSales(x, y) = Value
        End Set
    End Property
    Public Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMGRP.cFinCosts
        Get
            cFinCosts = Me.mClass.cFinCosts(x, y)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cFinCosts(x, y) = Value
        End Set
    End Property
    Public Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMGRP.cFinFixed
        Get
            cFinFixed = Me.mClass.cFinFixed(x, y)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cFinFixed(x, y) = Value
        End Set
    End Property
    Public Property sRecalc() As String Implements IMTAMGRP.sRecalc
        Get
            sRecalc = Me.mClass.sRecalc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sRecalc = Value
        End Set
    End Property
    ''' <summary>
    ''' The YTD properties are separate stored fields. Nothing here sums them from the two-index
    ''' cFin values, so keeping them consistent is up to the caller.
    ''' </summary>
    Public Property lYTDFinOrders() As Integer Implements IMTAMGRP.lYTDFinOrders
        Get
            lYTDFinOrders = Me.mClass.lYTDFinOrders
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lYTDFinOrders = Value
        End Set
    End Property
    Public Property cYTDFinSales() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMGRP.cYTDFinSales
        Get
            cYTDFinSales = Me.mClass.cYTDFinSales
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cYTDFinSales = Value
        End Set
    End Property
    Public Property cYTDFinCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMGRP.cYTDFinCosts
        Get
            cYTDFinCosts = Me.mClass.cYTDFinCosts
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cYTDFinCosts = Value
        End Set
    End Property
    Public Property cYTDFinFixed() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMGRP.cYTDFinFixed
        Get
            cYTDFinFixed = Me.mClass.cYTDFinFixed
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cYTDFinFixed = Value
        End Set
    End Property
    ''' <summary>
    ''' lCodes is likewise stored as given. This class never recounts it.
    ''' </summary>
    Public Property lCodes() As Integer Implements IMTAMGRP.lCodes
        Get
            lCodes = Me.mClass.lCodes
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lCodes = Value
        End Set
    End Property

    ''' <summary>
    ''' The file object has to exist before its buffer can be requested. Reversing these two lines
    ''' would fail on Nothing, and omitting them would leave every property reading a null mClass.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTAMGRPFile
        ' mClass starts as the buffer mFile hands out, so properties can be read and set before
        ' any Open or Find.
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAMGRP.RecordLengthIsValid
        ' This is true only when the two lengths match exactly. For example, a file Length of 300
        ' against a RecordLength of 296 gives False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAMGRP.GetLastError
        ' The Boolean database methods return no detail themselves, so this passes through mFile's
        ' own error code for the caller to inspect.
        GetLastError = Me.mFile.GetLastError()
    End Function

    ''' <summary>
    ''' The new table runs its own constructor and so gets a separate MTAMGRPFile object. It is
    ''' returned through the IMTAMGRP interface, not as the concrete class.
    ''' </summary>
    Public Function Clone() As IMTAMGRP Implements IMTAMGRP.Clone
        Dim NewTable As New MTAMGRP
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAMGRP.CRC
        ' The checksum is computed from mClass, the same object the setters write to. Changes not
        ' yet sent through Update therefore affect the result.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAMGRP.TableName
        Get
            ' TableName, Count and Length are read from mFile on every access. Nothing is cached
            ' in this class.
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAMGRP.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAMGRP.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAMGRP.ReIndex
        ' ReIndex does not reassign mClass, whatever mFile returns.
        ReIndex = Me.mFile.ReIndex
    End Function

    ''' <summary>
    ''' The optional arguments are forwarded unchanged. An omitted FileName arrives at mFile as an
    ''' empty string, with OpenMode Normal and TrxID eTrxNone, and this class adds no checks of its
    ''' own.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAMGRP.Open
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAMGRP.Close
        ' Close leaves mClass assigned, so the properties still read whatever that buffer holds.
        Close = Me.mFile.Close
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchByGroup both call mFile.SearchByKey0, so the two names are
    ''' interchangeable. As Subs they return nothing and leave mClass as it is. The record seen
    ''' through the properties changes only when a Find method reassigns mClass.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sGroup As String) Implements IMTAMGRP.SearchByKey0
        Me.mFile.SearchByKey0(sGroup)
    End Sub
    Public Sub SearchByGroup(ByVal sGroup As String) Implements IMTAMGRP.SearchByGroup
        Me.mFile.SearchByKey0(sGroup)
    End Sub
    ''' <summary>
    ''' PopulateKey0 takes no arguments, so whatever it prepares comes from mFile's own state rather
    ''' than values passed here.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAMGRP.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    ''' <summary>
    ''' Key 1 takes the summary first and the group second. SearchBySummaryGroup forwards in exactly
    ''' that order, so swapping the arguments would search on the wrong values.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sSummary As String, ByVal sGroup As String) Implements IMTAMGRP.SearchByKey1
        Me.mFile.SearchByKey1(sSummary, sGroup)
    End Sub
    Public Sub SearchBySummaryGroup(ByVal sSummary As String, ByVal sGroup As String) Implements IMTAMGRP.SearchBySummaryGroup
        Me.mFile.SearchByKey1(sSummary, sGroup)
    End Sub
    Public Sub PopulateKey1() Implements IMTAMGRP.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub

    ''' <summary>
    ''' Every Find method follows this pattern: call mFile with the lock type (btrLock.None when
    ''' omitted), then reassign mClass from mFile. The reassignment happens whatever the Boolean
    ''' result, so after a failed find the properties read whatever buffer mFile then holds.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMGRP.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        ' Dropping this line would leave mClass pointing at the object it held before, even if
        ' mFile now returns a different buffer.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMGRP.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMGRP.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMGRP.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMGRP.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMGRP.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMGRP.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMGRP.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTAMGRP.Update
        ' Unlike the Find and insert methods, Update does not reassign mClass. It works on
        ' whatever mFile holds as its buffer.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAMGRP.Insert
        ' Insert reuses InsertFromSimilarTable with this instance as the source, so both paths
        ' share one body.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAMGRP) As Boolean Implements IMTAMGRP.InsertFromSimilarTable
        ' mFile is given the result of Table.mClass.Clone, not Table.mClass itself, and the insert
        ' then works from that buffer.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' After the insert, mClass is reassigned from mFile. This instance then reads mFile's
        ' buffer even when Table was another instance.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAMGRP.Zap
        ' Zap's result comes straight from mFile. mClass is not reassigned, so the properties keep
        ' showing the last buffer held.
        Zap = Me.mFile.Zap()
    End Function
End Class
