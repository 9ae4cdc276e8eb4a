' Presents one MTACISSTDataSet record as properties for Int32 identifiers, Short tax year and
' month, and three Currency-marshalled amounts, with all table operations delegated to an
' MTACISSTData object. Each property acts on the dataset reference current at the time of the
' call. That reference is replaced after every Find move and every insert with whatever the data
' object then returns. Callers call Open, select a key through a SearchBy or PopulateKey call,
' then move with the Find functions. Clone copies field values into a new instance whose data
' object is not opened.
Imports System.Runtime.InteropServices

Public Class MTACISST
    Implements IMTACISST

#Region " Data Object Variable Declarations "

    ''' <summary>
    ''' Constructed once and never replaced. Open, Close, searches, Find moves and writes all pass
    ''' through it.
    ''' </summary>
    Private da As MTACISSTData
    ''' <summary>
    ''' Current record buffer. Reassigned after Find calls and inserts, so any reference held from
    ''' before those calls may be stale.
    ''' </summary>
    Friend ds As MTACISSTDataSet

#End Region

#Region " Data Object Properties - MTACISST "

    Public Property lUniqueID As Int32 Implements IMTACISST.lUniqueID
        Get
            Return ds.lUniqueID
        End Get
        Set(ByVal value As Int32)
            ds.lUniqueID = value
        End Set
    End Property

    ''' <summary>
    ''' The sole field of key 1, which is searched through SearchKey1 rather than a Search overload.
    ''' </summary>
    Public Property lCISSSID As Int32 Implements IMTACISST.lCISSSID
        Get
            Return ds.lCISSSID
        End Get
        Set(ByVal value As Int32)
            ds.lCISSSID = value
        End Set
    End Property

    ''' <summary>
    ''' lNamID leads key 2, followed by iTaxYear and iTaxMonth, so that key orders by it first.
    ''' </summary>
    Public Property lNamID As Int32 Implements IMTACISST.lNamID
        Get
            Return ds.lNamID
        End Get
        Set(ByVal value As Int32)
            ds.lNamID = value
        End Set
    End Property

    Public Property iTaxYear As Short Implements IMTACISST.iTaxYear
        Get
            Return ds.iTaxYear
        End Get
        Set(ByVal value As Short)
            ds.iTaxYear = value
        End Set
    End Property

    Public Property iTaxMonth As Short Implements IMTACISST.iTaxMonth
        Get
            Return ds.iTaxMonth
        End Get
        Set(ByVal value As Short)
            ds.iTaxMonth = value
        End Set
    End Property

    ''' <summary>
    ''' The Currency marshalling attribute, also on cWithheld and cPaid, gives COM callers a 64-bit
    ''' integer scaled by 10,000; 0.5 crosses as 5000.
    ''' </summary>
    Public Property cTotal As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACISST.cTotal
        Get
            Return ds.cTotal
        End Get
        Set(ByVal value As Decimal)
            ds.cTotal = value
        End Set
    End Property

    Public Property cWithheld As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACISST.cWithheld
        Get
            Return ds.cWithheld
        End Get
        Set(ByVal value As Decimal)
            ds.cWithheld = value
        End Set
    End Property

    Public Property cPaid As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACISST.cPaid
        Get
            Return ds.cPaid
        End Get
        Set(ByVal value As Decimal)
            ds.cPaid = value
        End Set
    End Property

#End Region

#Region " Data Object Functions - MTACISST "

    Public Function RecordLengthIsValid() As Boolean Implements IMTACISST.RecordLengthIsValid
        ' Equal lengths give True, and any mismatch between the reported length and RecordLength()
        ' gives False; for example, 64 against 60 gives False.
        Return (da.Length = ds.RecordLength())
    End Function

    Public Function GetLastError() As Integer Implements IMTACISST.GetLastError
        Return da.GetLastError
    End Function

    Public Function Clone() As IMTACISST Implements IMTACISST.Clone
        ' Only dbValues are copied into the new instance. Its data object, created in its
        ' constructor, has had no Open call.
        Dim N As New MTACISST()
        N.ds.dbValues.Copy(ds.dbValues)
        Return N
    End Function

    Public Function CRC() As Integer Implements IMTACISST.CRC
        Return ds.CRC()
    End Function

    Public Sub New()
        Try
            ' Any exception from creating these two objects is rethrown, so construction fails as
            ' a whole.
            da = New MTACISSTData
            ds = DirectCast(da.GetDataSet(), MTACISSTDataSet)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public ReadOnly Property TableName As String Implements IMTACISST.TableName
        Get
            Return da.TableName
        End Get
    End Property

    Public ReadOnly Property Count As Int32 Implements IMTACISST.Count
        Get
            Return da.Count
        End Get
    End Property

    Public ReadOnly Property Length As Int32 Implements IMTACISST.Length
        Get
            Return da.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTACISST.ReIndex
        Return da.ReIndex()
    End Function

    Public Function Open(ByVal DataPath As String, _
                         Optional ByVal FileName As String = "", _
                         Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                         Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTACISST.Open
        ' Passes all four arguments through unchanged, with the declared defaults used when they
        ' are omitted.
        Return da.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTACISST.Close
        Return da.Close()
    End Function

#Region " MTACISST Key 0 Functions "

    '''<summary>
    ''' Populates the data object by searching using key 0.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUniqueID As Int32) Implements IMTACISST.SearchByKey0
        ' Both key 0 names call Search(Int32) with the same argument.
        da.Search(lUniqueID)
    End Sub

    '''<summary>
    ''' Populates the data object by searching on UniqueID.
    ''' </summary>
    Public Sub SearchByUniqueID(ByVal lUniqueID As Int32) Implements IMTACISST.SearchByUniqueID
        da.Search(lUniqueID)
    End Sub

    Public Sub PopulateKey0() Implements IMTACISST.PopulateKey0
        da.Search()
    End Sub
#End Region

#Region " MTACISST Key 1 Functions "

    '''<summary>
    ''' Populates the data object by searching using key 1.
    ''' </summary>
    Public Sub SearchByKey1(ByVal lCISSSID As Int32) Implements IMTACISST.SearchByKey1
        ' Key 1 is one Int32, the same shape as key 0. Search(Int32) is already taken, so this key
        ' needs the named SearchKey1.
        da.SearchKey1(lCISSSID)
    End Sub

    '''<summary>
    ''' Populates the data object by searching on CISSSID.
    ''' </summary>
    Public Sub SearchByCISSSID(ByVal lCISSSID As Int32) Implements IMTACISST.SearchByCISSSID
        da.SearchKey1(lCISSSID)
    End Sub

    Public Sub PopulateKey1() Implements IMTACISST.PopulateKey1
        da.SearchKey1()
    End Sub
#End Region

#Region " MTACISST Key 2 Functions "

    '''<summary>
    ''' Populates the data object by searching using key 2.
    ''' </summary>
    Public Sub SearchByKey2(ByVal lNamID As Int32, ByVal iTaxYear As Short, ByVal iTaxMonth As Short) Implements IMTACISST.SearchByKey2
        ' (Int32, Short, Short) is a signature unique among the keys, so key 2 can use the Search
        ' name; the arguments must follow the key's field order.
        da.Search(lNamID, iTaxYear, iTaxMonth)
    End Sub

    '''<summary>
    ''' Populates the data object by searching on NamIDTaxYearTaxMonth.
    ''' </summary>
    Public Sub SearchByNamIDTaxYearTaxMonth(ByVal lNamID As Int32, ByVal iTaxYear As Short, ByVal iTaxMonth As Short) Implements IMTACISST.SearchByNamIDTaxYearTaxMonth
        da.Search(lNamID, iTaxYear, iTaxMonth)
    End Sub

    Public Sub PopulateKey2() Implements IMTACISST.PopulateKey2
        da.SearchKey2()
    End Sub
#End Region


    Public Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISST.FindLessOrEqual
        ' The Boolean is captured before ds is re-fetched, so the properties show the record
        ' reached. ds is re-fetched even on False.
        Dim b As Boolean = da.FindLessOrEqual(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSTDataSet)
        Return b
    End Function

    Public Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISST.FindLessThan
        Dim b As Boolean = da.FindLessThan(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSTDataSet)
        Return b
    End Function

    Public Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISST.FindLast
        Dim b As Boolean = da.FindLast(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSTDataSet)
        Return b
    End Function

    Public Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISST.FindPrevious
        Dim b As Boolean = da.FindPrevious(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSTDataSet)
        Return b
    End Function

    Public Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISST.FindExact
        Dim b As Boolean = da.FindExact(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSTDataSet)
        Return b
    End Function

    Public Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISST.FindNext
        Dim b As Boolean = da.FindNext(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSTDataSet)
        Return b
    End Function

    Public Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISST.FindFirst
        Dim b As Boolean = da.FindFirst(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSTDataSet)
        Return b
    End Function

    Public Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISST.FindNearest
        Dim b As Boolean = da.FindNearest(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSTDataSet)
        Return b
    End Function

    Public Function Update() As Boolean Implements IMTACISST.Update
        ' ds keeps its current reference after an update; only Find calls and inserts reassign it.
        Return da.Update()
    End Function

    Public Function Insert() As Boolean Implements IMTACISST.Insert
        Return InsertFromSimilarTable(Me)
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTACISST) As Boolean Implements IMTACISST.InsertFromSimilarTable
        ' The data object receives the result of Clone() on the source's dataset first, and then
        ' the parameterless Insert whose Boolean is returned. ds is reassigned after the insert
        ' whether it succeeded or not.
        da.Insert(Table.ds.Clone())
        Dim b As Boolean = da.Insert()
        ds = DirectCast(da.GetDataSet(), MTACISSTDataSet)
        Return b
    End Function

    Public Function Zap() As Boolean Implements IMTACISST.Zap
        ' The data object's result is returned unchanged.
        Return da.Zap()
    End Function
#End Region

End Class
