Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the period summary table (MTAPRSUM). The properties read and write the current record in
''' mClass, and database calls go through mFile.
''' </summary>
Public Class MTAPRSUM
    Implements IMTAPRSUM

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAPRSUM

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAPRSUMFile

    ' Properties
    Public Property sCategory() As String Implements IMTAPRSUM.sCategory
        Get
            ' Each getter and setter goes straight to mClass. mClass is replaced after every Find
            ' and Insert, so the values belong to the record fetched or inserted last.
            sCategory = Me.mClass.sCategory
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCategory = Value
        End Set
    End Property
    ''' <summary>
    ''' sPCode appears in all four search keys, combined with dPerStDate and, for keys 1 and 2, with
    ''' sCategory.
    ''' </summary>
    Public Property sPCode() As String Implements IMTAPRSUM.sPCode
        Get
            sPCode = Me.mClass.sPCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sPCode = Value
        End Set
    End Property
    ''' <summary>
    ''' The period start date is an Integer passed through unchanged, and no date conversion happens
    ''' here.
    ''' </summary>
    Public Property dPerStDate() As Integer Implements IMTAPRSUM.dPerStDate
        Get
            dPerStDate = Me.mClass.dPerStDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dPerStDate = Value
        End Set
    End Property
    ''' <summary>
    ''' x goes to mClass unchecked, so the valid index range is decided inside clsMTAPRSUM. Over COM
    ''' the value marshals as Currency, which keeps four decimal places.
    ''' </summary>
    Public Property cSales(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPRSUM.cSales
        Get
            cSales = Me.mClass.cSales(x)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cSales(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' cCosts is indexed by x in the same way as cSales, but it reads and writes a separate set of
    ''' amounts.
    ''' </summary>
    Public Property cCosts(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPRSUM.cCosts
        Get
            cCosts = Me.mClass.cCosts(x)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cCosts(x) = Value
        End Set
    End Property
    Public Property cBudget() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPRSUM.cBudget
        Get
            cBudget = Me.mClass.cBudget
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cBudget = Value
        End Set
    End Property
    ''' <summary>
    ''' iWorkDays is a Short, so it can only hold values from -32768 to 32767.
    ''' </summary>
    Public Property iWorkDays() As Short Implements IMTAPRSUM.iWorkDays
        Get
            iWorkDays = Me.mClass.iWorkDays
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iWorkDays = Value
        End Set
    End Property

    ''' <summary>
    ''' mFile is created first because mClass is taken from its buffer. The properties can be used
    ''' before Open, but database calls need Open.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTAPRSUMFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    ''' <summary>
    ''' This is true only when the file length reported by mFile equals the record length of
    ''' clsMTAPRSUM. For example, 100 against 96 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPRSUM.RecordLengthIsValid
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAPRSUM.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    ''' <summary>
    ''' The new instance gets its own mFile and buffer, which CopyFrom fills from this record
    ''' instead of sharing mClass.
    ''' </summary>
    Public Function Clone() As IMTAPRSUM Implements IMTAPRSUM.Clone
        Dim NewTable As New MTAPRSUM
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    ''' <summary>
    ''' The CRC covers the current record in mClass, so values taken before and after edits can be
    ''' compared.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAPRSUM.CRC
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAPRSUM.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAPRSUM.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAPRSUM.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAPRSUM.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    ''' <summary>
    ''' All arguments go to mFile as given. By default the mode is btrOpen.Normal and no transaction
    ''' ID is used.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAPRSUM.Open
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAPRSUM.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal sPCode As String, ByVal dPerStDate As Integer) Implements IMTAPRSUM.SearchByKey0
        Me.mFile.SearchByKey0(sPCode, dPerStDate)
    End Sub
    ''' <summary>
    ''' SearchByPCodePerStDate has the same effect as SearchByKey0, and the arguments are passed in
    ''' the same order.
    ''' </summary>
    Public Sub SearchByPCodePerStDate(ByVal sPCode As String, ByVal dPerStDate As Integer) Implements IMTAPRSUM.SearchByPCodePerStDate
        Me.mFile.SearchByKey0(sPCode, dPerStDate)
    End Sub
    Public Sub PopulateKey0() Implements IMTAPRSUM.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal sCategory As String, ByVal sPCode As String, ByVal dPerStDate As Integer) Implements IMTAPRSUM.SearchByKey1
        Me.mFile.SearchByKey1(sCategory, sPCode, dPerStDate)
    End Sub
    ''' <summary>
    ''' Key 1 orders by category, then product code, then period date, and this alias forwards to
    ''' SearchByKey1.
    ''' </summary>
    Public Sub SearchByCategoryPCodePerStDate(ByVal sCategory As String, ByVal sPCode As String, ByVal dPerStDate As Integer) Implements IMTAPRSUM.SearchByCategoryPCodePerStDate
        Me.mFile.SearchByKey1(sCategory, sPCode, dPerStDate)
    End Sub
    Public Sub PopulateKey1() Implements IMTAPRSUM.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    ''' <summary>
    ''' Key 2 puts the date first, so the argument order here differs from key 1 even though the
    ''' same three fields are involved.
    ''' </summary>
    Public Sub SearchByKey2(ByVal dPerStDate As Integer, ByVal sCategory As String, ByVal sPCode As String) Implements IMTAPRSUM.SearchByKey2
        Me.mFile.SearchByKey2(dPerStDate, sCategory, sPCode)
    End Sub
    Public Sub SearchByPerStDateCategoryPCode(ByVal dPerStDate As Integer, ByVal sCategory As String, ByVal sPCode As String) Implements IMTAPRSUM.SearchByPerStDateCategoryPCode
        Me.mFile.SearchByKey2(dPerStDate, sCategory, sPCode)
    End Sub
    Public Sub PopulateKey2() Implements IMTAPRSUM.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub
    ''' <summary>
    ''' Key 3 is date first and then product code, which is the reverse of key 0.
    ''' </summary>
    Public Sub SearchByKey3(ByVal dPerStDate As Integer, ByVal sPCode As String) Implements IMTAPRSUM.SearchByKey3
        Me.mFile.SearchByKey3(dPerStDate, sPCode)
    End Sub
    Public Sub SearchByPerStDatePCode(ByVal dPerStDate As Integer, ByVal sPCode As String) Implements IMTAPRSUM.SearchByPerStDatePCode
        Me.mFile.SearchByKey3(dPerStDate, sPCode)
    End Sub
    Public Sub PopulateKey3() Implements IMTAPRSUM.PopulateKey3
        Me.mFile.PopulateKey3()
    End Sub

    ''' <summary>
    ''' Each Find method calls mFile with LockType and then refreshes mClass, even when the result
    ''' is False, so test the result before reading the properties.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRSUM.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRSUM.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRSUM.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRSUM.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRSUM.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRSUM.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRSUM.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' FindNearest follows the same pattern: the result comes from mFile, and mClass is refreshed
    ''' afterwards.
    ''' </summary>
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRSUM.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' Update passes no record. It writes what mFile holds as its buffer, the same buffer mClass
    ''' was last taken from.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAPRSUM.Update
        Update = Me.mFile.Update()
    End Function
    ''' <summary>
    ''' Insert goes through InsertFromSimilarTable with this instance as the source.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTAPRSUM.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' The source record is cloned into mFile's buffer before the insert. mClass is then taken
    ''' again so that the properties show what was inserted.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAPRSUM) As Boolean Implements IMTAPRSUM.InsertFromSimilarTable
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAPRSUM.Zap
        Zap = Me.mFile.Zap()
    End Function
End Class
