Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the MTARIBD table. The properties read and write the current record in mClass, and
''' database calls go through mFile.
''' </summary>
Public Class MTARIBD
    Implements IMTARIBD

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTARIBD

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTARIBDFile

    ' Properties
    Public Property lUniqueID() As Integer Implements IMTARIBD.lUniqueID
        Get
            ' The getter reads mClass, which each Find call and each insert replaces with
            ' mFile.ClassBuffer(). After one of those calls, this reports the record mFile
            ' supplied.
            lUniqueID = Me.mClass.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            ' Only the record object in mClass changes; nothing is sent to mFile by this setter.
            Me.mClass.lUniqueID = Value
        End Set
    End Property
    ''' <summary>
    ''' iLine is a Short, so it holds only -32768 to 32767. Together with lUniqueID, it forms the
    ''' pair SearchByKey0 takes.
    ''' </summary>
    Public Property iLine() As Short Implements IMTARIBD.iLine
        Get
            iLine = Me.mClass.iLine
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iLine = Value
        End Set
    End Property
    Public Property sPCode() As String Implements IMTARIBD.sPCode
        Get
            sPCode = Me.mClass.sPCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sPCode = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTARIBD.sDesc
        Get
            sDesc = Me.mClass.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDesc = Value
        End Set
    End Property
    ''' <summary>
    ''' sngQty and sngDiscPer are Single, so they keep roughly seven significant digits. For
    ''' example, 1234567.8 cannot be held exactly.
    ''' </summary>
    Public Property sngQty() As Single Implements IMTARIBD.sngQty
        Get
            sngQty = Me.mClass.sngQty
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngQty = Value
        End Set
    End Property
    ''' <summary>
    ''' The MarshalAs attribute on the return type makes COM clients see cUnitPrice as an OLE
    ''' Currency value, a 64-bit integer scaled by 10000 that gives four decimal places. .NET
    ''' callers still get a Decimal.
    ''' </summary>
    Public Property cUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTARIBD.cUnitPrice
        Get
            cUnitPrice = Me.mClass.cUnitPrice
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cUnitPrice = Value
        End Set
    End Property
    Public Property sngDiscPer() As Single Implements IMTARIBD.sngDiscPer
        Get
            sngDiscPer = Me.mClass.sngDiscPer
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngDiscPer = Value
        End Set
    End Property
    Public Property sIsRCSLItem() As String Implements IMTARIBD.sIsRCSLItem
        Get
            sIsRCSLItem = Me.mClass.sIsRCSLItem
        End Get
        Set(ByVal Value As String)
            Me.mClass.sIsRCSLItem = Value
        End Set
    End Property

    ''' <summary>
    ''' mFile is built before mClass because the record object comes from mFile's ClassBuffer. Until
    ''' this has run, every property would dereference an empty mClass.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTARIBDFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTARIBD.RecordLengthIsValid
        ' True only when the length mFile reports equals the record object's RecordLength. For
        ' example, 120 against 120 gives True and 120 against 118 gives False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTARIBD.GetLastError
        ' Forwards mFile's error value, which relates to the most recent mFile call made through
        ' this instance.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTARIBD Implements IMTARIBD.Clone
        ' The constructor gives NewTable its own mFile and record object. Only the record buffer
        ' contents are carried over from this instance.
        Dim NewTable As New MTARIBD
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTARIBD.CRC
        ' Computed from the record currently held in mClass, so two instances with equal buffers
        ' are expected to give the same value.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTARIBD.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTARIBD.Count
        Get
            ' Count, Length and TableName all come from mFile and do not depend on which record is
            ' loaded in mClass.
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTARIBD.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTARIBD.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTARIBD.Open
        ' The arguments go to mFile unchanged. When omitted, OpenMode defaults to btrOpen.Normal
        ' and TrxID to eTrxIDs.eTrxNone.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTARIBD.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lUniqueID As Integer, ByVal iLine As Short) Implements IMTARIBD.SearchByKey0
        ' This method and SearchByUniqueIDLine both call mFile.SearchByKey0 with the same values,
        ' so either name can be used. Neither updates mClass.
        Me.mFile.SearchByKey0(lUniqueID, iLine)
    End Sub
    Public Sub SearchByUniqueIDLine(ByVal lUniqueID As Integer, ByVal iLine As Short) Implements IMTARIBD.SearchByUniqueIDLine
        Me.mFile.SearchByKey0(lUniqueID, iLine)
    End Sub
    Public Sub PopulateKey0() Implements IMTARIBD.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARIBD.FindLessOrEqual
        ' The result is stored first, then mClass is reloaded from mFile. This happens even when
        ' the find fails, so properties afterwards read whatever mFile returns at that point.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARIBD.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARIBD.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARIBD.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARIBD.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARIBD.FindNext
        ' Each Find method repeats this two-step order: call mFile, then refresh mClass from
        ' mFile.ClassBuffer().
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARIBD.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARIBD.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTARIBD.Update
        ' Update passes no buffer to mFile and leaves mClass as it is, unlike
        ' InsertFromSimilarTable.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTARIBD.Insert
        ' Delegates to InsertFromSimilarTable with Me as the source, so this instance's own mClass
        ' supplies the inserted values.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTARIBD) As Boolean Implements IMTARIBD.InsertFromSimilarTable
        ' Reads the Friend field mClass of Table, so only a concrete MTARIBD can be passed. mFile
        ' receives the result of Table.mClass.Clone.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' mClass is reloaded from mFile after the insert, whether or not the insert succeeded.
        ' Table's mClass is not reassigned by this method.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTARIBD.Zap
        Zap = Me.mFile.Zap()
    End Function
End Class
