Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the stock category table (MTASCAT). The properties read and write the current record in
''' mClass, and database calls go through mFile.
''' </summary>
Public Class MTASCAT
    Implements IMTASCAT

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTASCAT

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTASCATFile

    ' Properties
    Public Property sParent() As String Implements IMTASCAT.sParent
        Get
            ' sParent is the leading argument of SearchByKey1, placed ahead of sCat.
            sParent = Me.mClass.sParent
        End Get
        Set(ByVal Value As String)
            ' Only mClass is written. The table sees the change after Update or Insert.
            Me.mClass.sParent = Value
        End Set
    End Property
    ''' <summary>
    ''' sCat is the whole of Key0 and the second field of Key1.
    ''' </summary>
    Public Property sCat() As String Implements IMTASCAT.sCat
        Get
            sCat = Me.mClass.sCat
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCat = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTASCAT.sDesc
        Get
            sDesc = Me.mClass.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDesc = Value
        End Set
    End Property
    ''' <summary>
    ''' Marshalled as OLE Currency, an 8-byte integer scaled by 10,000, so 100.1 crosses to COM as
    ''' 1001000 and only four decimal places survive.
    ''' </summary>
    Public Property cYTDPurch() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASCAT.cYTDPurch
        Get
            cYTDPurch = Me.mClass.cYTDPurch
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cYTDPurch = Value
        End Set
    End Property
    ''' <summary>
    ''' A plain Integer passed unchanged to and from mClass, with no range check here.
    ''' </summary>
    Public Property lSuppliers() As Integer Implements IMTASCAT.lSuppliers
        Get
            lSuppliers = Me.mClass.lSuppliers
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lSuppliers = Value
        End Set
    End Property

    ''' <summary>
    ''' The buffer can only be fetched once mFile exists, which is why mFile is created first.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTASCATFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTASCAT.RecordLengthIsValid
        ' Checks the file object's Length against the record class's RecordLength. For example, 70
        ' against 70 returns True and 70 against 72 returns False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTASCAT.GetLastError
        ' Call this when a Boolean operation returns False to read the file object's status.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTASCAT Implements IMTASCAT.Clone
        ' The clone builds its own MTASCATFile through New, so the two instances share no file
        ' object.
        Dim NewTable As New MTASCAT
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTASCAT.CRC
        ' The CRC is taken over mClass, so unsaved property changes affect it.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTASCAT.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTASCAT.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTASCAT.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTASCAT.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTASCAT.Open
        ' The path and the optional name, mode and transaction id are passed straight to the file
        ' object.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTASCAT.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal sCat As String) Implements IMTASCAT.SearchByKey0
        ' Key0 has one field, sCat. mClass is not reassigned here.
        Me.mFile.SearchByKey0(sCat)
    End Sub
    Public Sub SearchByCat(ByVal sCat As String) Implements IMTASCAT.SearchByCat
        ' Same call as SearchByKey0.
        Me.mFile.SearchByKey0(sCat)
    End Sub
    Public Sub PopulateKey0() Implements IMTASCAT.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal sParent As String, ByVal sCat As String) Implements IMTASCAT.SearchByKey1
        ' Key1 takes sParent before sCat.
        Me.mFile.SearchByKey1(sParent, sCat)
    End Sub
    Public Sub SearchByParentCat(ByVal sParent As String, ByVal sCat As String) Implements IMTASCAT.SearchByParentCat
        ' Same call as SearchByKey1, under a name listing both fields.
        Me.mFile.SearchByKey1(sParent, sCat)
    End Sub
    Public Sub PopulateKey1() Implements IMTASCAT.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASCAT.FindLessOrEqual
        ' The result is captured first, and mClass is then reassigned even if the find returned
        ' False.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASCAT.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASCAT.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASCAT.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASCAT.FindExact
        ' Same sequence as the other Find methods: run the file operation, then point mClass at
        ' the file object's buffer.
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASCAT.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASCAT.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASCAT.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTASCAT.Update
        ' Update passes no record. It relies on the file object's own buffer, which mClass was
        ' last taken from.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTASCAT.Insert
        ' A plain insert calls InsertFromSimilarTable with this instance as the source.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTASCAT) As Boolean Implements IMTASCAT.InsertFromSimilarTable
        ' The file object is given Table.mClass.Clone. The concrete MTASCAT parameter type is what
        ' allows access to the Friend mClass field.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' Re-reading the buffer after the insert points the properties at what the file object now
        ' holds.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTASCAT.Zap
        ' The result comes from the file object, and mClass is not reassigned.
        Zap = Me.mFile.Zap()
    End Function
End Class
