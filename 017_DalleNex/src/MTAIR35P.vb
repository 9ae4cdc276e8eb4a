Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the MTAIR35P table. The properties read and write the current record in mClass, and
''' database calls go through mFile.
''' </summary>
Public Class MTAIR35P
    Implements IMTAIR35P

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAIR35P

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAIR35PFile

    ' Properties
    Public Property sCurrent() As String Implements IMTAIR35P.sCurrent
        Get
            ' Reads from whatever object mClass points at; every Find call replaces mClass with
            ' mFile.ClassBuffer(), so this value reflects the last positioning call rather than a
            ' copy kept here.
            sCurrent = Me.mClass.sCurrent
        End Get
        Set(ByVal Value As String)
            ' The setter changes only the in-memory record; nothing is sent to mFile by this line.
            Me.mClass.sCurrent = Value
        End Set
    End Property
    Public Property lTaxYear() As Integer Implements IMTAIR35P.lTaxYear
        Get
            lTaxYear = Me.mClass.lTaxYear
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lTaxYear = Value
        End Set
    End Property
    Public Property iPeriod() As Short Implements IMTAIR35P.iPeriod
        Get
            iPeriod = Me.mClass.iPeriod
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iPeriod = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTAIR35P.sType
        Get
            sType = Me.mClass.sType
        End Get
        Set(ByVal Value As String)
            Me.mClass.sType = Value
        End Set
    End Property
    Public Property dDate() As Integer Implements IMTAIR35P.dDate
        Get
            dDate = Me.mClass.dDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dDate = Value
        End Set
    End Property
    Public Property lPmtBatch() As Integer Implements IMTAIR35P.lPmtBatch
        Get
            lPmtBatch = Me.mClass.lPmtBatch
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lPmtBatch = Value
        End Set
    End Property
    Public Property iPmtAllocLine() As Short Implements IMTAIR35P.iPmtAllocLine
        Get
            iPmtAllocLine = Me.mClass.iPmtAllocLine
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iPmtAllocLine = Value
        End Set
    End Property
    Public Property lTrxBatch() As Integer Implements IMTAIR35P.lTrxBatch
        Get
            lTrxBatch = Me.mClass.lTrxBatch
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lTrxBatch = Value
        End Set
    End Property
    Public Property lSubmitYear() As Integer Implements IMTAIR35P.lSubmitYear
        Get
            lSubmitYear = Me.mClass.lSubmitYear
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lSubmitYear = Value
        End Set
    End Property
    ''' <summary>
    ''' When used through COM the Decimal crosses as a CURRENCY, a 64-bit integer scaled by 10,000,
    ''' so 12.34 travels as 123400 and only four decimal places can be carried.
    ''' </summary>
    Public Property cPmtAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAIR35P.cPmtAmt
        Get
            cPmtAmt = Me.mClass.cPmtAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cPmtAmt = Value
        End Set
    End Property
    ''' <summary>
    ''' cDiscAmt has the same CURRENCY marshalling and four-decimal limit as cPmtAmt.
    ''' </summary>
    Public Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAIR35P.cDiscAmt
        Get
            cDiscAmt = Me.mClass.cDiscAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cDiscAmt = Value
        End Set
    End Property

    Public Sub New()
        ' mFile has to exist before the next line asks it for ClassBuffer; swapping the two lines
        ' would call a member on Nothing and throw NullReferenceException.
        Me.mFile = New MTAIR35PFile
        ' Properties read and write this buffer until the first Find or Insert replaces mClass.
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAIR35P.RecordLengthIsValid
        ' True only when both lengths match: a file reporting 96 bytes against a RecordLength of
        ' 100 gives False. Length below reads the same mFile.Length value.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAIR35P.GetLastError
        ' The wrapper records no errors of its own; after a False from Open, a Find or Insert,
        ' this code from mFile is where the cause is read.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTAIR35P Implements IMTAIR35P.Clone
        ' Constructing with New gives the clone its own MTAIR35PFile and its own buffer, which
        ' CopyFrom then fills.
        Dim NewTable As New MTAIR35P
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        ' Returned as IMTAIR35P; InsertFromSimilarTable needs the concrete MTAIR35P, so a caller
        ' passing a clone there must cast it back.
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAIR35P.CRC
        ' Computed by mClass from the record held in memory, not read from mFile.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAIR35P.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAIR35P.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAIR35P.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAIR35P.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAIR35P.Open
        ' All four arguments are forwarded unchanged, defaults included; this wrapper keeps no
        ' copy of the path, name, mode or transaction id.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAIR35P.Close
        ' mClass is left as it was, so the properties still return the last record read after
        ' Close.
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal sCurrent As String, ByVal lPmtBatch As Integer, ByVal iPmtAllocLine As Short) Implements IMTAIR35P.SearchByKey0
        ' The parameters share the property names and shadow them inside this method, so the key
        ' comes only from the arguments; mClass is not refreshed because no Find runs here.
        Me.mFile.SearchByKey0(sCurrent, lPmtBatch, iPmtAllocLine)
    End Sub
    Public Sub SearchByCurrentPmtBatchPmtAllocLine(ByVal sCurrent As String, ByVal lPmtBatch As Integer, ByVal iPmtAllocLine As Short) Implements IMTAIR35P.SearchByCurrentPmtBatchPmtAllocLine
        ' Identical to SearchByKey0: key 0 is sCurrent, then lPmtBatch, then iPmtAllocLine.
        Me.mFile.SearchByKey0(sCurrent, lPmtBatch, iPmtAllocLine)
    End Sub
    Public Sub PopulateKey0() Implements IMTAIR35P.PopulateKey0
        ' Takes no arguments, so whatever key values it uses come from mFile's own state rather
        ' than from this wrapper.
        Me.mFile.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal lSubmitYear As Integer, ByVal lTrxBatch As Integer, ByVal dDate As Integer) Implements IMTAIR35P.SearchByKey1
        ' Key 1 is ordered lSubmitYear, lTrxBatch, dDate, and arguments must be given in that
        ' order.
        Me.mFile.SearchByKey1(lSubmitYear, lTrxBatch, dDate)
    End Sub
    Public Sub SearchBySubmitYearTrxBatchDate(ByVal lSubmitYear As Integer, ByVal lTrxBatch As Integer, ByVal dDate As Integer) Implements IMTAIR35P.SearchBySubmitYearTrxBatchDate
        Me.mFile.SearchByKey1(lSubmitYear, lTrxBatch, dDate)
    End Sub
    Public Sub PopulateKey1() Implements IMTAIR35P.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    Public Sub SearchByKey2(ByVal lTaxYear As Integer, ByVal iPeriod As Short, ByVal sType As String, ByVal dDate As Integer) Implements IMTAIR35P.SearchByKey2
        ' Key 2 holds the same four fields in the same order as key 0 of MTAIR35T: lTaxYear,
        ' iPeriod, sType, dDate.
        Me.mFile.SearchByKey2(lTaxYear, iPeriod, sType, dDate)
    End Sub
    Public Sub SearchByTaxYearPeriodTypeDate(ByVal lTaxYear As Integer, ByVal iPeriod As Short, ByVal sType As String, ByVal dDate As Integer) Implements IMTAIR35P.SearchByTaxYearPeriodTypeDate
        Me.mFile.SearchByKey2(lTaxYear, iPeriod, sType, dDate)
    End Sub
    Public Sub PopulateKey2() Implements IMTAIR35P.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub
    Public Sub SearchByKey3(ByVal lTrxBatch As Integer, ByVal dDate As Integer) Implements IMTAIR35P.SearchByKey3
        ' Key 3 is lTrxBatch and dDate, which is key 1 without its leading lSubmitYear.
        Me.mFile.SearchByKey3(lTrxBatch, dDate)
    End Sub
    Public Sub SearchByTrxBatchDate(ByVal lTrxBatch As Integer, ByVal dDate As Integer) Implements IMTAIR35P.SearchByTrxBatchDate
        Me.mFile.SearchByKey3(lTrxBatch, dDate)
    End Sub
    Public Sub PopulateKey3() Implements IMTAIR35P.PopulateKey3
        Me.mFile.PopulateKey3()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35P.FindLessOrEqual
        ' The next line reassigns mClass whether this returned True or False, so test the result
        ' before reading properties.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        ' Re-fetching keeps the properties reading mFile's buffer after the move; dropping it
        ' would leave them on the object obtained before the call.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35P.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35P.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35P.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35P.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35P.FindNext
        ' Steps from the position left by an earlier Find, then refreshes mClass like every other
        ' Find method here.
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35P.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAIR35P.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTAIR35P.Update
        ' Nothing from mClass is passed; the write uses whatever buffer mFile holds.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAIR35P.Insert
        ' Passing Me sends the current record through the same clone, set, insert and refresh
        ' sequence used for another table's record.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAIR35P) As Boolean Implements IMTAIR35P.InsertFromSimilarTable
        ' Table.mClass.Clone, not Table.mClass itself, becomes mFile's buffer; Table is typed as
        ' MTAIR35P because mClass is Friend and not on the interface, and a Nothing Table throws
        ' here.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' mClass follows mFile's buffer after the insert, even when Insert returned False.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAIR35P.Zap
        ' mClass is not touched, so properties keep showing the last record held.
        Zap = Me.mFile.Zap()
    End Function
End Class
