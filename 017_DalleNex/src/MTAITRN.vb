Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the interest table (MTAITRN). The properties read and write the current record in mClass,
''' and database calls go through mFile.
''' </summary>
Public Class MTAITRN
    Implements IMTAITRN

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAITRN

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAITRNFile

    ' Properties
    Public Property lBatch() As Integer Implements IMTAITRN.lBatch
        Get
            ' lBatch is the first field of key 0 and the second of key 2, each time followed by
            ' iLinum.
            lBatch = Me.mClass.lBatch
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lBatch = Value
        End Set
    End Property
    Public Property dCalcDate() As Integer Implements IMTAITRN.dCalcDate
        Get
            ' dCalcDate leads key 2; like the other date fields it is an Integer passed through
            ' unconverted.
            dCalcDate = Me.mClass.dCalcDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dCalcDate = Value
        End Set
    End Property
    Public Property XXXsInvNum() As String Implements IMTAITRN.XXXsInvNum
        Get
            ' XXXsInvNum is a plain string pass-through and is not part of any key this wrapper
            ' searches on.
            XXXsInvNum = Me.mClass.XXXsInvNum
        End Get
        Set(ByVal Value As String)
            Me.mClass.XXXsInvNum = Value
        End Set
    End Property
    Public Property dInvDate() As Integer Implements IMTAITRN.dInvDate
        Get
            dInvDate = Me.mClass.dInvDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dInvDate = Value
        End Set
    End Property
    ''' <summary>
    ''' lInvBatch alone forms key 1.
    ''' </summary>
    Public Property lInvBatch() As Integer Implements IMTAITRN.lInvBatch
        Get
            lInvBatch = Me.mClass.lInvBatch
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lInvBatch = Value
        End Set
    End Property
    ''' <summary>
    ''' Marshalled through COM as a CURRENCY, a 64-bit integer scaled by 10,000; 250.75 crosses as
    ''' 2507500.
    ''' </summary>
    Public Property cInvOSBal() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAITRN.cInvOSBal
        Get
            cInvOSBal = Me.mClass.cInvOSBal
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cInvOSBal = Value
        End Set
    End Property
    Public Property sngInterestRate() As Single Implements IMTAITRN.sngInterestRate
        Get
            ' Single keeps roughly seven significant digits, so a rate such as 8.123456 is held
            ' only approximately.
            sngInterestRate = Me.mClass.sngInterestRate
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngInterestRate = Value
        End Set
    End Property
    Public Property cInterestAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAITRN.cInterestAmt
        Get
            cInterestAmt = Me.mClass.cInterestAmt
        End Get
        Set(ByVal Value As Decimal)
            ' The setter stores the amount as given; nothing here derives it from cInvOSBal,
            ' sngInterestRate or iNoDays.
            Me.mClass.cInterestAmt = Value
        End Set
    End Property
    Public Property dDateFrom() As Integer Implements IMTAITRN.dDateFrom
        Get
            dDateFrom = Me.mClass.dDateFrom
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dDateFrom = Value
        End Set
    End Property
    Public Property dDateTo() As Integer Implements IMTAITRN.dDateTo
        Get
            dDateTo = Me.mClass.dDateTo
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dDateTo = Value
        End Set
    End Property
    Public Property iNoDays() As Short Implements IMTAITRN.iNoDays
        Get
            iNoDays = Me.mClass.iNoDays
        End Get
        Set(ByVal Value As Short)
            ' Stored as given, not computed from dDateFrom and dDateTo; as a Short it cannot
            ' exceed 32,767.
            Me.mClass.iNoDays = Value
        End Set
    End Property
    Public Property iLinum() As Short Implements IMTAITRN.iLinum
        Get
            iLinum = Me.mClass.iLinum
        End Get
        Set(ByVal Value As Short)
            ' iLinum pairs with lBatch in key 0 and ends key 2.
            Me.mClass.iLinum = Value
        End Set
    End Property
    Public Property sTrxRef() As String Implements IMTAITRN.sTrxRef
        Get
            sTrxRef = Me.mClass.sTrxRef
        End Get
        Set(ByVal Value As String)
            ' sTrxRef is stored without padding or trimming by this wrapper.
            Me.mClass.sTrxRef = Value
        End Set
    End Property

    Public Sub New()
        ' mFile is created before the next line takes its ClassBuffer; the reverse order would
        ' call ClassBuffer on Nothing.
        Me.mFile = New MTAITRNFile
        ' Properties of a new wrapper read and write this buffer until the first Find or Insert
        ' replaces it.
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAITRN.RecordLengthIsValid
        ' True only if the file's Length and the record's RecordLength are equal, for example 150
        ' and 150; 150 against 148 gives False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAITRN.GetLastError
        ' Error codes live only in mFile; read this after any False result.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTAITRN Implements IMTAITRN.Clone
        ' The clone gets its own MTAITRNFile and buffer from New before CopyFrom runs.
        Dim NewTable As New MTAITRN
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        ' Callers receive IMTAITRN and must cast to MTAITRN to use it with InsertFromSimilarTable.
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAITRN.CRC
        ' Calculated by mClass from the in-memory record, so setter changes are included before
        ' any Update.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAITRN.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAITRN.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAITRN.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAITRN.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAITRN.Open
        ' Every argument, defaults included, goes to mFile unchanged.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAITRN.Close
        ' Close leaves mClass holding the last record read.
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lBatch As Integer, ByVal iLinum As Short) Implements IMTAITRN.SearchByKey0
        ' Parameters shadow the properties, so lBatch and iLinum come from the arguments; mClass
        ' is not refreshed because no Find runs.
        Me.mFile.SearchByKey0(lBatch, iLinum)
    End Sub
    Public Sub SearchByBatchLinum(ByVal lBatch As Integer, ByVal iLinum As Short) Implements IMTAITRN.SearchByBatchLinum
        Me.mFile.SearchByKey0(lBatch, iLinum)
    End Sub
    Public Sub PopulateKey0() Implements IMTAITRN.PopulateKey0
        ' No arguments are passed; any key values come from mFile's state.
        Me.mFile.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal lInvBatch As Integer) Implements IMTAITRN.SearchByKey1
        Me.mFile.SearchByKey1(lInvBatch)
    End Sub
    Public Sub SearchByInvBatch(ByVal lInvBatch As Integer) Implements IMTAITRN.SearchByInvBatch
        Me.mFile.SearchByKey1(lInvBatch)
    End Sub
    Public Sub PopulateKey1() Implements IMTAITRN.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    Public Sub SearchByKey2(ByVal dCalcDate As Integer, ByVal lBatch As Integer, ByVal iLinum As Short) Implements IMTAITRN.SearchByKey2
        ' Key 2 puts dCalcDate ahead of the key 0 pair lBatch, iLinum.
        Me.mFile.SearchByKey2(dCalcDate, lBatch, iLinum)
    End Sub
    Public Sub SearchByCalcDateBatchLinum(ByVal dCalcDate As Integer, ByVal lBatch As Integer, ByVal iLinum As Short) Implements IMTAITRN.SearchByCalcDateBatchLinum
        Me.mFile.SearchByKey2(dCalcDate, lBatch, iLinum)
    End Sub
    Public Sub PopulateKey2() Implements IMTAITRN.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAITRN.FindLessOrEqual
        ' mClass is reassigned on the next line whether this returns True or False, so test the
        ' result first.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        ' Without this line the properties would go on reading the object from before the move.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAITRN.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAITRN.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAITRN.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAITRN.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAITRN.FindNext
        ' Continues from the position of an earlier Find and refreshes mClass in the same way.
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAITRN.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAITRN.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTAITRN.Update
        ' Nothing from mClass is passed; mFile writes its own buffer.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAITRN.Insert
        ' Passes Me so the current record follows the same clone, set, insert and refresh steps as
        ' a record from another table.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAITRN) As Boolean Implements IMTAITRN.InsertFromSimilarTable
        ' Table.mClass.Clone rather than Table.mClass becomes the buffer; Table is typed as
        ' MTAITRN because mClass is Friend, and a Nothing Table throws here.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' Refreshed even if Insert returned False.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAITRN.Zap
        ' Zap does not touch mClass, so properties keep the last record held.
        Zap = Me.mFile.Zap()
    End Function
End Class
