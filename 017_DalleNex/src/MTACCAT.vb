Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wrapper over one ci (dl) and its record buffer (dc). All field properties read and write dc, so
''' dc must always be the buffer dl currently holds.
''' </summary>
Public Class MTACCAT
    Implements IMTACCAT
    Private dl As DalleNex.ci
    Friend dc As DalleNex.ce
    Public Sub New()
        MyBase.New()
        Try
            dl = New ci
            ' Taking the buffer here lets the field properties be used before any find has run.
            dc = dl.su
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Property sParent() As String Implements DalleNex.IMTACCAT.sParent
        Get
            Return dc.sParent
        End Get
        Set(ByVal Value As String)
            dc.sParent = Value
        End Set
    End Property
    Public Property sCat() As String Implements DalleNex.IMTACCAT.sCat
        Get
            Return dc.sCat
        End Get
        Set(ByVal Value As String)
            dc.sCat = Value
        End Set
    End Property
    Public Property sDesc() As String Implements DalleNex.IMTACCAT.sDesc
        Get
            Return dc.sDesc
        End Get
        Set(ByVal Value As String)
            dc.sDesc = Value
        End Set
    End Property
    ''' <summary>
    ''' Values cross to COM as Currency, a 64-bit integer scaled by 10,000. For example, 12.3456
    ''' travels as 123456, and digits past the fourth decimal place cannot be carried.
    ''' </summary>
    Public Property cSales(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal
        Get
            Return dc.cSales(Year, Period)
        End Get
        Set(ByVal value As Decimal)
            dc.cSales(Year, Period) = value
        End Set
    End Property
    Public Property cCost(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACCAT.cCost
        Get
            Return dc.cCost(Year, Period)
        End Get
        Set(ByVal value As Decimal)
            dc.cCost(Year, Period) = value
        End Set
    End Property
    Public Property cYTDSales() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements DalleNex.IMTACCAT.cYTDSales
        Get
            Return dc.cYTDSales
        End Get
        Set(ByVal Value As Decimal)
            dc.cYTDSales = Value
        End Set
    End Property
    Public Property cYTDCost() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements DalleNex.IMTACCAT.cYTDCost
        Get
            Return dc.cYTDCost
        End Get
        Set(ByVal Value As Decimal)
            dc.cYTDCost = Value
        End Set
    End Property
    Public Property lCustomers() As Integer Implements DalleNex.IMTACCAT.lCustomers
        Get
            Return dc.lCustomers
        End Get
        Set(ByVal Value As Integer)
            dc.lCustomers = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTACCAT.RecordLengthIsValid
        ' True only when the length dl reports equals the size of the record layout in dc (rSize).
        RecordLengthIsValid = (dl.Length = dc.rSize)
    End Function
    Public Function GetLastError() As Integer Implements DalleNex.IMTACCAT.GetLastError
        GetLastError = dl.GetLastError
    End Function
    Public Function Clone() As IMTACCAT Implements DalleNex.IMTACCAT.Clone
        ' The copy gets its own ci. Only the record data in BTI is copied, not dl's position or
        ' open state.
        Dim cl As New MTACCAT
        cl.dc.BTI.CopyFrom(dc.BTI)
        Return cl
    End Function
    Public Function CRC() As Integer Implements DalleNex.IMTACCAT.CRC
        CRC = dc.fCRC
    End Function
    Public ReadOnly Property TableName() As String Implements DalleNex.IMTACCAT.TableName
        Get
            TableName = dl.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements DalleNex.IMTACCAT.Count
        Get
            Count = dl.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements DalleNex.IMTACCAT.Length
        Get
            Length = dl.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements DalleNex.IMTACCAT.ReIndex
        ReIndex = dl.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements DalleNex.IMTACCAT.Open
        dl.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements DalleNex.IMTACCAT.Close
        Close = dl.Close
    End Function
    ''' <summary>
    ''' Same call as SearchByCat. Both pass sCat to dl.Populate.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sCat As String) Implements DalleNex.IMTACCAT.SearchByKey0
        dl.Populate(sCat)
    End Sub
    Public Sub SearchByCat(ByVal sCat As String) Implements DalleNex.IMTACCAT.SearchByCat
        dl.Populate(sCat)
    End Sub
    Public Sub PopulateKey0() Implements DalleNex.IMTACCAT.PopulateKey0
        dl.Populate()
    End Sub
    ''' <summary>
    ''' Same call as SearchByParentCat. Both pass the parent and category to dl.Populate.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sParent As String, ByVal sCat As String) Implements DalleNex.IMTACCAT.SearchByKey1
        dl.Populate(sParent, sCat)
    End Sub
    Public Sub SearchByParentCat(ByVal sParent As String, ByVal sCat As String) Implements DalleNex.IMTACCAT.SearchByParentCat
        dl.Populate(sParent, sCat)
    End Sub
    Public Sub PopulateKey1() Implements DalleNex.IMTACCAT.PopulateKey1
        dl.PopulateKey1()
    End Sub
    Public Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements DalleNex.IMTACCAT.FindLessOrEqual
        FindLessOrEqual = dl.FindLessOrEqual(LockType)
        ' Every find re-reads dl.su after the move, so the properties show the record just fetched
        ' and not an earlier buffer.
        dc = dl.su
    End Function
    Public Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements DalleNex.IMTACCAT.FindLessThan
        FindLessThan = dl.FindLessThan(LockType)
        dc = dl.su
    End Function
    Public Function FindLast(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements DalleNex.IMTACCAT.FindLast
        FindLast = dl.FindLast(LockType)
        dc = dl.su
    End Function
    Public Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements DalleNex.IMTACCAT.FindPrevious
        FindPrevious = dl.FindPrevious(LockType)
        dc = dl.su
    End Function
    Public Function FindExact(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements DalleNex.IMTACCAT.FindExact
        FindExact = dl.FindExact(LockType)
        dc = dl.su
    End Function
    Public Function FindNext(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements DalleNex.IMTACCAT.FindNext
        FindNext = dl.FindNext(LockType)
        dc = dl.su
    End Function
    Public Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements DalleNex.IMTACCAT.FindFirst
        FindFirst = dl.FindFirst(LockType)
        dc = dl.su
    End Function
    Public Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements DalleNex.IMTACCAT.FindNearest
        FindNearest = dl.FindNearest(LockType)
        dc = dl.su
    End Function
    Public Function Update() As Boolean Implements DalleNex.IMTACCAT.Update
        Update = dl.Update
    End Function
    Public Function Insert() As Boolean Implements DalleNex.IMTACCAT.Insert
        ' Inserts from this object's own buffer by going through the general path with Me.
        Return InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As DalleNex.MTACCAT) As Boolean Implements DalleNex.IMTACCAT.InsertFromSimilarTable
        ' A clone of the source buffer is loaded into dl, so the insert never works on the source
        ' table's dc object. This holds even when Table is Me.
        dl.Populate(Table.dc.Clone)

        InsertFromSimilarTable = dl.Insert

        ' Re-read after the insert so dc matches the buffer dl holds now.
        dc = dl.su
    End Function
    Public Function Zap() As Boolean Implements DalleNex.IMTACCAT.Zap
        Zap = dl.Zap()
    End Function
End Class
