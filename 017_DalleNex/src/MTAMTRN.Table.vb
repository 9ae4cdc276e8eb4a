Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the MTAMTRN table. The properties read and write the current record in mClass, and
''' database calls go through mFile.
''' </summary>
Public Class MTAMTRN
    Implements IMTAMTRN

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAMTRN

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAMTRNFile

    ' Properties
    Public Property sCode() As String Implements IMTAMTRN.sCode
        Get
            ' Every property forwards to the same-named member of mClass with no checks. Values
            ' reach the table only through Update or Insert.
            sCode = Me.mClass.sCode
        End Get
        Set(ByVal Value As String)
            ' The Find and insert methods reassign mClass from mFile, so a value set here before
            ' such a call may not survive it.
            Me.mClass.sCode = Value
        End Set
    End Property
    Public Property sGroup() As String Implements IMTAMTRN.sGroup
        Get
            sGroup = Me.mClass.sGroup
        End Get
        Set(ByVal Value As String)
            Me.mClass.sGroup = Value
        End Set
    End Property
    Public Property sSummary() As String Implements IMTAMTRN.sSummary
        Get
            sSummary = Me.mClass.sSummary
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSummary = Value
        End Set
    End Property
    ''' <summary>
    ''' lId is the sole field of key 3. SearchById and SearchByKey3 take it alone.
    ''' </summary>
    Public Property lId() As Integer Implements IMTAMTRN.lId
        Get
            lId = Me.mClass.lId
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lId = Value
        End Set
    End Property
    ''' <summary>
    ''' dDate is an Integer and is part of keys 0, 1 and 2. Any date encoding is left to mClass and
    ''' the callers.
    ''' </summary>
    Public Property dDate() As Integer Implements IMTAMTRN.dDate
        Get
            dDate = Me.mClass.dDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dDate = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTAMTRN.sDesc
        Get
            sDesc = Me.mClass.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDesc = Value
        End Set
    End Property
    ''' <summary>
    ''' The Currency attribute exposes this Decimal to COM as a 64-bit integer scaled by 10,000.
    ''' Only four decimal places cross, so 5.00005 cannot be carried exactly.
    ''' </summary>
    Public Property cCost1() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMTRN.cCost1
        Get
            cCost1 = Me.mClass.cCost1
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cCost1 = Value
        End Set
    End Property
    Public Property cCost2() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAMTRN.cCost2
        Get
            cCost2 = Me.mClass.cCost2
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cCost2 = Value
        End Set
    End Property
    Public Property sWho() As String Implements IMTAMTRN.sWho
        Get
            sWho = Me.mClass.sWho
        End Get
        Set(ByVal Value As String)
            Me.mClass.sWho = Value
        End Set
    End Property
    ''' <summary>
    ''' dChgDate is stored like dDate, as an Integer. No code here sets it automatically on Update.
    ''' </summary>
    Public Property dChgDate() As Integer Implements IMTAMTRN.dChgDate
        Get
            dChgDate = Me.mClass.dChgDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dChgDate = Value
        End Set
    End Property
    Public Property sUnused() As String Implements IMTAMTRN.sUnused
        Get
            sUnused = Me.mClass.sUnused
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUnused = Value
        End Set
    End Property

    ''' <summary>
    ''' mClass is taken from mFile, so the file object has to be constructed first. Without these
    ''' lines every property would hit a null mClass.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTAMTRNFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAMTRN.RecordLengthIsValid
        ' True only on an exact match. A file Length of 64 against a RecordLength of 60 gives
        ' False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAMTRN.GetLastError
        ' Returns mFile's error code, which is the only failure detail available, since the other
        ' methods return a plain Boolean.
        GetLastError = Me.mFile.GetLastError()
    End Function

    ''' <summary>
    ''' The result gets its own MTAMTRNFile from its constructor and is returned as IMTAMTRN.
    ''' </summary>
    Public Function Clone() As IMTAMTRN Implements IMTAMTRN.Clone
        Dim NewTable As New MTAMTRN
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAMTRN.CRC
        ' Calculated from mClass as it stands, including property changes not yet written by
        ' Update.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAMTRN.TableName
        Get
            ' TableName, Count and Length come from mFile on every read.
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAMTRN.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAMTRN.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAMTRN.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAMTRN.Open
        ' The arguments are forwarded unchanged. An omitted FileName is an empty string, OpenMode
        ' defaults to Normal and TrxID to eTrxNone.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAMTRN.Close
        ' mClass is not cleared on Close.
        Close = Me.mFile.Close
    End Function
    ''' <summary>
    ''' Key 0 takes the code first and then the date. SearchByCodeDate forwards in that same order.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sCode As String, ByVal dDate As Integer) Implements IMTAMTRN.SearchByKey0
        Me.mFile.SearchByKey0(sCode, dDate)
    End Sub
    Public Sub SearchByCodeDate(ByVal sCode As String, ByVal dDate As Integer) Implements IMTAMTRN.SearchByCodeDate
        Me.mFile.SearchByKey0(sCode, dDate)
    End Sub
    Public Sub PopulateKey0() Implements IMTAMTRN.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal sGroup As String, ByVal dDate As Integer, ByVal sCode As String) Implements IMTAMTRN.SearchByKey1
        ' Key 1 orders its parts as group, date, code. The caller must match that order, since all
        ' three values are positional.
        Me.mFile.SearchByKey1(sGroup, dDate, sCode)
    End Sub
    Public Sub SearchByGroupDateCode(ByVal sGroup As String, ByVal dDate As Integer, ByVal sCode As String) Implements IMTAMTRN.SearchByGroupDateCode
        Me.mFile.SearchByKey1(sGroup, dDate, sCode)
    End Sub
    Public Sub PopulateKey1() Implements IMTAMTRN.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    Public Sub SearchByKey2(ByVal sSummary As String, ByVal dDate As Integer, ByVal sGroup As String, ByVal sCode As String) Implements IMTAMTRN.SearchByKey2
        ' Key 2 takes summary, date, group, code in that order. SearchBySummaryDateGroupCode calls
        ' the same method with the same order.
        Me.mFile.SearchByKey2(sSummary, dDate, sGroup, sCode)
    End Sub
    Public Sub SearchBySummaryDateGroupCode(ByVal sSummary As String, ByVal dDate As Integer, ByVal sGroup As String, ByVal sCode As String) Implements IMTAMTRN.SearchBySummaryDateGroupCode
        Me.mFile.SearchByKey2(sSummary, dDate, sGroup, sCode)
    End Sub
    Public Sub PopulateKey2() Implements IMTAMTRN.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub
    Public Sub SearchByKey3(ByVal lId As Integer) Implements IMTAMTRN.SearchByKey3
        Me.mFile.SearchByKey3(lId)
    End Sub
    Public Sub SearchById(ByVal lId As Integer) Implements IMTAMTRN.SearchById
        Me.mFile.SearchByKey3(lId)
    End Sub
    Public Sub PopulateKey3() Implements IMTAMTRN.PopulateKey3
        ' Like PopulateKey0 to PopulateKey2, this passes nothing, so what it prepares depends only
        ' on mFile's state.
        Me.mFile.PopulateKey3()
    End Sub

    ''' <summary>
    ''' Each Find passes the lock type on, btrLock.None by default, and then reassigns mClass from
    ''' mFile. This happens whatever the Boolean result.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMTRN.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMTRN.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMTRN.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMTRN.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMTRN.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMTRN.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMTRN.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMTRN.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTAMTRN.Update
        ' Update leaves mClass as it is and works on whatever buffer mFile holds.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAMTRN.Insert
        ' Insert routes through InsertFromSimilarTable with Me as the source.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAMTRN) As Boolean Implements IMTAMTRN.InsertFromSimilarTable
        ' mFile receives Table.mClass.Clone, not the source's own mClass object.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' Reassigning here makes this instance read mFile's buffer after the insert, even when
        ' Table was another instance.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAMTRN.Zap
        ' Zap's result comes straight from mFile, and mClass is not reassigned.
        Zap = Me.mFile.Zap()
    End Function
End Class
