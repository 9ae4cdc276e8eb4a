' Exposes one category table's fields and operations through the IMTACCAT interface by forwarding
' every call to a single ci instance held in engine. Field properties read and write the ce buffer
' in record, while table-level calls such as Open, Close, Count, ReIndex, Update and Zap go
' straight to engine. Each Find method, and the insert path, replace record with engine.su after
' the engine call, so property reads after a move or insert see the buffer engine holds at that
' point. Update and Zap do not refresh record, so it stays the object that was last fetched or
' edited.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wrapper over one ci (engine) and its record buffer (record). All field properties read and write record, so
''' record must always be the buffer engine currently holds.
''' </summary>
Public Class MTACCAT
    Implements IMTACCAT
    ''' <summary>
    ''' Created once in the constructor and never reassigned, so each instance works with exactly
    ''' one ci for its whole life.
    ''' </summary>
    Private engine As DalleNex.ci
    ''' <summary>
    ''' Friend so that Clone and InsertFromSimilarTable can reach another instance's buffer. The
    ''' Find methods and InsertFromSimilarTable replace it with engine.su.
    ''' </summary>
    Friend record As DalleNex.ce
    Public Sub New()
        MyBase.New()
        Try
            ' engine must exist before su can be read on the next line, so these two steps cannot
            ' be swapped.
            engine = New ci
            record = engine.su
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Property sParent() As String Implements DalleNex.IMTACCAT.sParent
        Get
            Return record.sParent
        End Get
        Set(ByVal Value As String)
            record.sParent = Value
        End Set
    End Property
    Public Property sCat() As String Implements DalleNex.IMTACCAT.sCat
        Get
            Return record.sCat
        End Get
        Set(ByVal Value As String)
            record.sCat = Value
        End Set
    End Property
    Public Property sDesc() As String Implements DalleNex.IMTACCAT.sDesc
        Get
            Return record.sDesc
        End Get
        Set(ByVal Value As String)
            record.sDesc = Value
        End Set
    End Property
    ''' <summary>
    ''' Year and Period go unchanged to record.cSales, with no range check in this class, so any
    ''' bounds rule belongs to ce.
    ''' </summary>
    Public Property cSales(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
        Get
            Return record.cSales(Year, Period)
        End Get
        Set(ByVal value As Decimal)
            record.cSales(Year, Period) = value
        End Set
    End Property
    Public Property cCost(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACCAT.cCost
        Get
            Return record.cCost(Year, Period)
        End Get
        Set(ByVal value As Decimal)
            record.cCost(Year, Period) = value
        End Set
    End Property
    ''' <summary>
    ''' Read and written as stored in record. This class never sums cSales or cCost to produce it.
    ''' </summary>
    Public Property cYTDSales() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements DalleNex.IMTACCAT.cYTDSales
        Get
            Return record.cYTDSales
        End Get
        Set(ByVal Value As Decimal)
            record.cYTDSales = Value
        End Set
    End Property
    Public Property cYTDCost() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements DalleNex.IMTACCAT.cYTDCost
        Get
            Return record.cYTDCost
        End Get
        Set(ByVal Value As Decimal)
            record.cYTDCost = Value
        End Set
    End Property
    Public Property lCustomers() As Integer Implements DalleNex.IMTACCAT.lCustomers
        Get
            Return record.lCustomers
        End Get
        Set(ByVal Value As Integer)
            record.lCustomers = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTACCAT.RecordLengthIsValid
        ' True only when the length engine reports equals the size of the record layout in record (rSize).
        RecordLengthIsValid = (engine.Length = record.rSize)
    End Function
    Public Function GetLastError() As Integer Implements DalleNex.IMTACCAT.GetLastError
        GetLastError = engine.GetLastError
    End Function
    Public Function Clone() As IMTACCAT Implements DalleNex.IMTACCAT.Clone
        ' The copy gets its own ci. Only the record data in BTI is copied, not engine's position or
        ' open state.
        Dim cl As New MTACCAT
        ' cl.record is the buffer cl's own constructor took from its new engine, so the copy lands
        ' in the clone's buffer and the source record is left untouched.
        cl.record.BTI.CopyFrom(record.BTI)
        Return cl
    End Function
    ''' <summary>
    ''' Taken from record, so it reflects the buffer this object holds now, whether last fetched or
    ''' edited through the properties.
    ''' </summary>
    Public Function CRC() As Integer Implements DalleNex.IMTACCAT.CRC
        CRC = record.fCRC
    End Function
    Public ReadOnly Property TableName() As String Implements DalleNex.IMTACCAT.TableName
        Get
            TableName = engine.TableName
        End Get
    End Property
    ''' <summary>
    ''' Count and Length come from engine rather than from record, so they describe the open table
    ''' and not the current row.
    ''' </summary>
    Public ReadOnly Property Count() As Integer Implements DalleNex.IMTACCAT.Count
        Get
            Count = engine.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements DalleNex.IMTACCAT.Length
        Get
            Length = engine.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements DalleNex.IMTACCAT.ReIndex
        ReIndex = engine.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements DalleNex.IMTACCAT.Open
        Open = engine.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements DalleNex.IMTACCAT.Close
        Close = engine.Close
    End Function
    ''' <summary>
    ''' Same call as SearchByCat. Both pass sCat to engine.Populate.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sCat As String) Implements DalleNex.IMTACCAT.SearchByKey0
        engine.Populate(sCat)
    End Sub
    Public Sub SearchByCat(ByVal sCat As String) Implements DalleNex.IMTACCAT.SearchByCat
        engine.Populate(sCat)
    End Sub
    ''' <summary>
    ''' With no arguments, key 0 goes through the same Populate call used by SearchByCat, while key
    ''' 1 has its own PopulateKey1 on engine.
    ''' </summary>
    Public Sub PopulateKey0() Implements DalleNex.IMTACCAT.PopulateKey0
        engine.Populate()
    End Sub
    ''' <summary>
    ''' Same call as SearchByParentCat. Both pass the parent and category to engine.Populate.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sParent As String, ByVal sCat As String) Implements DalleNex.IMTACCAT.SearchByKey1
        engine.Populate(sParent, sCat)
    End Sub
    Public Sub SearchByParentCat(ByVal sParent As String, ByVal sCat As String) Implements DalleNex.IMTACCAT.SearchByParentCat
        engine.Populate(sParent, sCat)
    End Sub
    Public Sub PopulateKey1() Implements DalleNex.IMTACCAT.PopulateKey1
        engine.PopulateKey1()
    End Sub
    Public Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements DalleNex.IMTACCAT.FindLessOrEqual
        FindLessOrEqual = engine.FindLessOrEqual(LockType)
        ' Every find re-reads engine.su after the move, so the properties show the record just fetched
        ' and not an earlier buffer.
        record = engine.su
    End Function
    Public Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements DalleNex.IMTACCAT.FindLessThan
        ' This repeats the re-read in FindLessOrEqual, and every Find below does the same. Each
        ' returns engine's result and refreshes record whether that result is True or False.
        FindLessThan = engine.FindLessThan(LockType)
        record = engine.su
    End Function
    Public Function FindLast(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements DalleNex.IMTACCAT.FindLast
        FindLast = engine.FindLast(LockType)
        record = engine.su
    End Function
    Public Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements DalleNex.IMTACCAT.FindPrevious
        FindPrevious = engine.FindPrevious(LockType)
        record = engine.su
    End Function
    Public Function FindExact(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements DalleNex.IMTACCAT.FindExact
        FindExact = engine.FindExact(LockType)
        record = engine.su
    End Function
    Public Function FindNext(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements DalleNex.IMTACCAT.FindNext
        FindNext = engine.FindNext(LockType)
        record = engine.su
    End Function
    Public Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements DalleNex.IMTACCAT.FindFirst
        FindFirst = engine.FindFirst(LockType)
        record = engine.su
    End Function
    Public Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements DalleNex.IMTACCAT.FindNearest
        FindNearest = engine.FindNearest(LockType)
        record = engine.su
    End Function
    ''' <summary>
    ''' Unlike the Find methods, this does not re-read engine.su afterwards, so record stays the
    ''' object the caller edited.
    ''' </summary>
    Public Function Update() As Boolean Implements DalleNex.IMTACCAT.Update
        Update = engine.Update
    End Function
    Public Function Insert() As Boolean Implements DalleNex.IMTACCAT.Insert
        ' Passing Me sends the current buffer through the same clone-and-populate path that copies
        ' a row in from another MTACCAT.
        Return InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As DalleNex.MTACCAT) As Boolean Implements DalleNex.IMTACCAT.InsertFromSimilarTable
        ' A clone of the source buffer is loaded into engine, so the insert never works on the source
        ' table's record object. This holds even when Table is Me.
        engine.Populate(Table.record.Clone)

        ' Whatever engine.Insert returns is passed back. The re-read below runs even when the
        ' insert returns False, because the result is not checked first.
        InsertFromSimilarTable = engine.Insert

        ' Re-read after the insert so record matches the buffer engine holds now.
        record = engine.su
    End Function
    ''' <summary>
    ''' record is not replaced here, so after the call the properties still read the buffer that was
    ''' held before it.
    ''' </summary>
    Public Function Zap() As Boolean Implements DalleNex.IMTACCAT.Zap
        Zap = engine.Zap()
    End Function
End Class
