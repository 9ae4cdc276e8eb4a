Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the product totals table (MTAPRTOP). The properties read and write the current record in
''' mClass, and database calls go through mFile.
''' </summary>
Public Class MTAPRTOP
    Implements IMTAPRTOP

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAPRTOP

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAPRTOPFile

    ' Properties
    Public Property sPRCode() As String Implements IMTAPRTOP.sPRCode
        Get
            ' The getters and setters go to mClass, which is replaced after each Find and Insert,
            ' so they always refer to the record fetched or inserted last.
            sPRCode = Me.mClass.sPRCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sPRCode = Value
        End Set
    End Property
    ''' <summary>
    ''' The YTD quantity is a Single and also acts as key 1, so searches on it compare
    ''' floating-point values.
    ''' </summary>
    Public Property sngYTDQty() As Single Implements IMTAPRTOP.sngYTDQty
        Get
            sngYTDQty = Me.mClass.sngYTDQty
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngYTDQty = Value
        End Set
    End Property
    ''' <summary>
    ''' This Decimal marshals to COM callers as Currency, which keeps four decimal places. cYTDValue
    ''' is also key 2.
    ''' </summary>
    Public Property cYTDValue() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPRTOP.cYTDValue
        Get
            cYTDValue = Me.mClass.cYTDValue
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cYTDValue = Value
        End Set
    End Property
    ''' <summary>
    ''' sngLifetimeQty is a Single and the key for SearchByKey3.
    ''' </summary>
    Public Property sngLifetimeQty() As Single Implements IMTAPRTOP.sngLifetimeQty
        Get
            sngLifetimeQty = Me.mClass.sngLifetimeQty
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngLifetimeQty = Value
        End Set
    End Property
    ''' <summary>
    ''' cLifetimeValue is the key for SearchByKey4. Like cYTDValue it marshals as Currency, so only
    ''' four decimal places reach COM callers.
    ''' </summary>
    Public Property cLifetimeValue() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPRTOP.cLifetimeValue
        Get
            cLifetimeValue = Me.mClass.cLifetimeValue
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cLifetimeValue = Value
        End Set
    End Property
    ''' <summary>
    ''' sUnused is kept readable and writable so its stored content is preserved when a record is
    ''' read and written back.
    ''' </summary>
    Public Property sUnused() As String Implements IMTAPRTOP.sUnused
        Get
            sUnused = Me.mClass.sUnused
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUnused = Value
        End Set
    End Property

    ''' <summary>
    ''' mFile is created before mClass is taken from it. The properties can be used before Open, but
    ''' no database call works until Open.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTAPRTOPFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    ''' <summary>
    ''' This is true only when the length reported by mFile matches the record length of
    ''' clsMTAPRTOP. A mismatch such as 64 against 60 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPRTOP.RecordLengthIsValid
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAPRTOP.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    ''' <summary>
    ''' A fresh MTAPRTOP supplies its own mFile and buffer, and CopyFrom fills that buffer from this
    ''' record.
    ''' </summary>
    Public Function Clone() As IMTAPRTOP Implements IMTAPRTOP.Clone
        Dim NewTable As New MTAPRTOP
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    ''' <summary>
    ''' The CRC is calculated over the current record in mClass.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAPRTOP.CRC
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAPRTOP.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAPRTOP.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAPRTOP.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAPRTOP.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    ''' <summary>
    ''' The arguments go to mFile as given. By default the mode is btrOpen.Normal and no transaction
    ''' ID is used.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAPRTOP.Open
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAPRTOP.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal sPRCode As String) Implements IMTAPRTOP.SearchByKey0
        Me.mFile.SearchByKey0(sPRCode)
    End Sub
    ''' <summary>
    ''' SearchByPRCode has the same effect as SearchByKey0.
    ''' </summary>
    Public Sub SearchByPRCode(ByVal sPRCode As String) Implements IMTAPRTOP.SearchByPRCode
        Me.mFile.SearchByKey0(sPRCode)
    End Sub
    Public Sub PopulateKey0() Implements IMTAPRTOP.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal sngYTDQty As Single) Implements IMTAPRTOP.SearchByKey1
        Me.mFile.SearchByKey1(sngYTDQty)
    End Sub
    ''' <summary>
    ''' SearchByngYTDQty forwards to SearchByKey1. The alias name is spelled this way, and callers
    ''' must use it exactly as written.
    ''' </summary>
    Public Sub SearchByngYTDQty(ByVal sngYTDQty As Single) Implements IMTAPRTOP.SearchByngYTDQty
        Me.mFile.SearchByKey1(sngYTDQty)
    End Sub
    Public Sub PopulateKey1() Implements IMTAPRTOP.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    Public Sub SearchByKey2(ByVal cYTDValue As Decimal) Implements IMTAPRTOP.SearchByKey2
        Me.mFile.SearchByKey2(cYTDValue)
    End Sub
    ''' <summary>
    ''' SearchByYTDValue is the alias for key 2 and passes the Decimal unchanged.
    ''' </summary>
    Public Sub SearchByYTDValue(ByVal cYTDValue As Decimal) Implements IMTAPRTOP.SearchByYTDValue
        Me.mFile.SearchByKey2(cYTDValue)
    End Sub
    Public Sub PopulateKey2() Implements IMTAPRTOP.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub
    Public Sub SearchByKey3(ByVal sngLifetimeQty As Single) Implements IMTAPRTOP.SearchByKey3
        Me.mFile.SearchByKey3(sngLifetimeQty)
    End Sub
    ''' <summary>
    ''' SearchByngLifetimeQty forwards to SearchByKey3.
    ''' </summary>
    Public Sub SearchByngLifetimeQty(ByVal sngLifetimeQty As Single) Implements IMTAPRTOP.SearchByngLifetimeQty
        Me.mFile.SearchByKey3(sngLifetimeQty)
    End Sub
    Public Sub PopulateKey3() Implements IMTAPRTOP.PopulateKey3
        Me.mFile.PopulateKey3()
    End Sub
    Public Sub SearchByKey4(ByVal cLifetimeValue As Decimal) Implements IMTAPRTOP.SearchByKey4
        Me.mFile.SearchByKey4(cLifetimeValue)
    End Sub
    ''' <summary>
    ''' SearchByLifetimeValue forwards to SearchByKey4, the fifth key of this table.
    ''' </summary>
    Public Sub SearchByLifetimeValue(ByVal cLifetimeValue As Decimal) Implements IMTAPRTOP.SearchByLifetimeValue
        Me.mFile.SearchByKey4(cLifetimeValue)
    End Sub
    Public Sub PopulateKey4() Implements IMTAPRTOP.PopulateKey4
        Me.mFile.PopulateKey4()
    End Sub

    ''' <summary>
    ''' Each Find method calls mFile first and refreshes mClass afterwards, whatever the result.
    ''' Check the Boolean before relying on the properties.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRTOP.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRTOP.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRTOP.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRTOP.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRTOP.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRTOP.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRTOP.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' FindNearest follows the same call-then-refresh pattern as the other Find methods.
    ''' </summary>
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRTOP.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' Update writes the record that mFile holds as its buffer, and passes nothing from mClass
    ''' explicitly.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAPRTOP.Update
        Update = Me.mFile.Update()
    End Function
    ''' <summary>
    ''' Insert reuses InsertFromSimilarTable with this instance as the source.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTAPRTOP.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' The source record is cloned into mFile's buffer and inserted. mClass is then taken again, so
    ''' this instance shows the inserted record.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAPRTOP) As Boolean Implements IMTAPRTOP.InsertFromSimilarTable
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' Zap is forwarded to mFile, and its Boolean result is returned unchanged.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAPRTOP.Zap
        Zap = Me.mFile.Zap()
    End Function
End Class
