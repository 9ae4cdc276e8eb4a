Option Strict Off
Option Explicit On

''' <summary>
''' Wraps the MTAIR35T table. The properties read and write the current record in mClass, and
''' database calls go through mFile.
''' </summary>
Public Class MTAIR35T
    Implements IMTAIR35T

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAIR35T

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAIR35TFile

    ' Properties
    Public Property lTaxYear() As Integer Implements IMTAIR35T.lTaxYear
        Get
            ' lTaxYear leads key 0, followed by iPeriod, sType and dDate.
            lTaxYear = Me.mClass.lTaxYear
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lTaxYear = Value
        End Set
    End Property
    Public Property iPeriod() As Short Implements IMTAIR35T.iPeriod
        Get
            iPeriod = Me.mClass.iPeriod
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iPeriod = Value
        End Set
    End Property
    ''' <summary>
    ''' sType is part of key 0 alongside the numeric fields; this wrapper does no padding or
    ''' trimming of the string.
    ''' </summary>
    Public Property sType() As String Implements IMTAIR35T.sType
        Get
            sType = Me.mClass.sType
        End Get
        Set(ByVal Value As String)
            Me.mClass.sType = Value
        End Set
    End Property
    ''' <summary>
    ''' Dates here are held as Integer, not Date; the wrapper passes the number through without
    ''' conversion.
    ''' </summary>
    Public Property dDate() As Integer Implements IMTAIR35T.dDate
        Get
            dDate = Me.mClass.dDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dDate = Value
        End Set
    End Property
    ''' <summary>
    ''' lBatch alone forms key 1, searched by SearchByKey1 or SearchByBatch.
    ''' </summary>
    Public Property lBatch() As Integer Implements IMTAIR35T.lBatch
        Get
            lBatch = Me.mClass.lBatch
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lBatch = Value
        End Set
    End Property

    Public Sub New()
        ' The file object must exist before the next line takes its ClassBuffer, or the call would
        ' be made on Nothing.
        Me.mFile = New MTAIR35TFile
        ' Properties read and write this buffer until the first Find or Insert replaces mClass.
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAIR35T.RecordLengthIsValid
        ' Compares mFile.Length with mClass.RecordLength; any difference, such as 40 against 44,
        ' yields False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAIR35T.GetLastError
        ' After a False from Open, a Find or Insert, the reason is read here from mFile.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTAIR35T Implements IMTAIR35T.Clone
        ' New gives the clone a separate MTAIR35TFile and buffer.
        Dim NewTable As New MTAIR35T
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        ' Returned as IMTAIR35T, so it must be cast back to MTAIR35T before passing it to
        ' InsertFromSimilarTable.
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAIR35T.CRC
        ' Worked out by mClass from the in-memory record, so unsaved setter changes are included.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAIR35T.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAIR35T.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAIR35T.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAIR35T.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAIR35T.Open
        ' Forwarded unchanged, defaults included; the wrapper keeps no copy of the arguments.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAIR35T.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lTaxYear As Integer, ByVal iPeriod As Short, ByVal sType As String, ByVal dDate As Integer) Implements IMTAIR35T.SearchByKey0
        ' Same four fields in the same order as MTAIR35P's key 2; the parameters shadow the
        ' properties, and mClass is not refreshed since no Find runs.
        Me.mFile.SearchByKey0(lTaxYear, iPeriod, sType, dDate)
    End Sub
    Public Sub SearchByTaxYearPeriodTypeDate(ByVal lTaxYear As Integer, ByVal iPeriod As Short, ByVal sType As String, ByVal dDate As Integer) Implements IMTAIR35T.SearchByTaxYearPeriodTypeDate
        Me.mFile.SearchByKey0(lTaxYear, iPeriod, sType, dDate)
    End Sub
    Public Sub PopulateKey0() Implements IMTAIR35T.PopulateKey0
        ' Takes no arguments; any key values it uses come from mFile's state.
        Me.mFile.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal lBatch As Integer) Implements IMTAIR35T.SearchByKey1
        ' Only lBatch is passed; mClass stays unchanged until a Find follows.
        Me.mFile.SearchByKey1(lBatch)
    End Sub
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTAIR35T.SearchByBatch
        Me.mFile.SearchByKey1(lBatch)
    End Sub
    Public Sub PopulateKey1() Implements IMTAIR35T.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35T.FindLessOrEqual
        ' The next line replaces mClass whatever this returns, so test the result before reading
        ' properties.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        ' Without this refresh the properties would keep reading the object held before the move.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35T.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35T.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35T.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35T.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35T.FindNext
        ' Continues from the position set by an earlier Find and refreshes mClass the same way.
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35T.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35T.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTAIR35T.Update
        ' Update passes nothing from mClass; the write uses mFile's own buffer.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAIR35T.Insert
        ' Sends this wrapper's own record through InsertFromSimilarTable.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAIR35T) As Boolean Implements IMTAIR35T.InsertFromSimilarTable
        ' Table.mClass.Clone, not Table.mClass, becomes mFile's buffer; Table must be the concrete
        ' class because mClass is Friend, and a Nothing Table throws here.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' mClass is refreshed even when Insert returned False.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAIR35T.Zap
        ' mClass is not touched by Zap.
        Zap = Me.mFile.Zap()
    End Function
End Class
