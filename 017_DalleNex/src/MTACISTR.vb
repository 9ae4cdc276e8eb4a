''' <summary>
''' Exposes an Int32 date and two Single percentages from one MTACISTRDataSet record as properties,
''' delegating all table access to an MTACISTRData object made in the constructor. There is only key
''' 0, on dActiveDate. The Find functions move along that key and re-fetch the dataset after each
''' move so the properties follow. Inserts stage a clone of a dataset, write it, and re-fetch. No
''' field needs Currency marshalling.
''' </summary>
Public Class MTACISTR
    Implements IMTACISTR

#Region " Data Object Variable Declarations "

    ''' <summary>
    ''' Never replaced after the constructor; every table call here is forwarded to it.
    ''' </summary>
    Private da As MTACISTRData
    ''' <summary>
    ''' Reassigned after each Find and insert, so properties read whatever dataset the data object
    ''' returned last.
    ''' </summary>
    Friend ds As MTACISTRDataSet

#End Region

#Region " Data Object Properties - MTACISTR "

    ''' <summary>
    ''' The only key field, searched through Search(Int32).
    ''' </summary>
    Public Property dActiveDate As Int32 Implements IMTACISTR.dActiveDate
        Get
            Return ds.dActiveDate
        End Get
        Set(ByVal value As Int32)
            ds.dActiveDate = value
        End Set
    End Property

    ''' <summary>
    ''' Single, so about seven significant digits are kept; 20.1 is stored as the nearest Single,
    ''' not exactly.
    ''' </summary>
    Public Property sngLRPerc As Single Implements IMTACISTR.sngLRPerc
        Get
            Return ds.sngLRPerc
        End Get
        Set(ByVal value As Single)
            ds.sngLRPerc = value
        End Set
    End Property

    Public Property sngHRPerc As Single Implements IMTACISTR.sngHRPerc
        Get
            Return ds.sngHRPerc
        End Get
        Set(ByVal value As Single)
            ds.sngHRPerc = value
        End Set
    End Property

#End Region

#Region " Data Object Functions - MTACISTR "

    Public Function RecordLengthIsValid() As Boolean Implements IMTACISTR.RecordLengthIsValid
        ' Returns False whenever the reported length and RecordLength() differ, for example 12
        ' against 16.
        Return (da.Length = ds.RecordLength())
    End Function

    Public Function GetLastError() As Integer Implements IMTACISTR.GetLastError
        Return da.GetLastError
    End Function

    Public Function Clone() As IMTACISTR Implements IMTACISTR.Clone
        ' Only dbValues are copied. The clone's data object is not opened.
        Dim N As New MTACISTR()
        N.ds.dbValues.Copy(ds.dbValues)
        Return N
    End Function

    Public Function CRC() As Integer Implements IMTACISTR.CRC
        Return ds.CRC()
    End Function

    Public Sub New()
        Try
            ' An exception from either step is rethrown, so no instance is produced.
            da = New MTACISTRData
            ds = DirectCast(da.GetDataSet(), MTACISTRDataSet)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public ReadOnly Property TableName As String Implements IMTACISTR.TableName
        Get
            Return da.TableName
        End Get
    End Property

    Public ReadOnly Property Count As Int32 Implements IMTACISTR.Count
        Get
            Return da.Count
        End Get
    End Property

    Public ReadOnly Property Length As Int32 Implements IMTACISTR.Length
        Get
            Return da.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTACISTR.ReIndex
        Return da.ReIndex()
    End Function

    Public Function Open(ByVal DataPath As String, _
                         Optional ByVal FileName As String = "", _
                         Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                         Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTACISTR.Open
        ' All arguments are forwarded unchanged, with defaults when omitted.
        Return da.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTACISTR.Close
        Return da.Close()
    End Function

#Region " MTACISTR Key 0 Functions "

    '''<summary>
    ''' Populates the data object by searching using key 0.
    ''' </summary>
    Public Sub SearchByKey0(ByVal dActiveDate As Int32) Implements IMTACISTR.SearchByKey0
        ' Both key 0 names call the same Search(Int32) overload.
        da.Search(dActiveDate)
    End Sub

    '''<summary>
    ''' Populates the data object by searching on ActiveDate.
    ''' </summary>
    Public Sub SearchByActiveDate(ByVal dActiveDate As Int32) Implements IMTACISTR.SearchByActiveDate
        da.Search(dActiveDate)
    End Sub

    Public Sub PopulateKey0() Implements IMTACISTR.PopulateKey0
        ' With a single key, this parameterless Search() is the only PopulateKey path.
        da.Search()
    End Sub
#End Region


    Public Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTR.FindLessOrEqual
        ' Keeps the move's Boolean and then re-fetches ds, even when the move fails.
        Dim b As Boolean = da.FindLessOrEqual(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISTRDataSet)
        Return b
    End Function

    Public Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTR.FindLessThan
        Dim b As Boolean = da.FindLessThan(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISTRDataSet)
        Return b
    End Function

    Public Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTR.FindLast
        Dim b As Boolean = da.FindLast(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISTRDataSet)
        Return b
    End Function

    Public Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTR.FindPrevious
        Dim b As Boolean = da.FindPrevious(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISTRDataSet)
        Return b
    End Function

    Public Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTR.FindExact
        Dim b As Boolean = da.FindExact(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISTRDataSet)
        Return b
    End Function

    Public Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTR.FindNext
        Dim b As Boolean = da.FindNext(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISTRDataSet)
        Return b
    End Function

    Public Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTR.FindFirst
        Dim b As Boolean = da.FindFirst(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISTRDataSet)
        Return b
    End Function

    Public Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTR.FindNearest
        Dim b As Boolean = da.FindNearest(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISTRDataSet)
        Return b
    End Function

    Public Function Update() As Boolean Implements IMTACISTR.Update
        ' Unlike the Find functions, ds is not re-fetched after an update.
        Return da.Update()
    End Function

    Public Function Insert() As Boolean Implements IMTACISTR.Insert
        Return InsertFromSimilarTable(Me)
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTACISTR) As Boolean Implements IMTACISTR.InsertFromSimilarTable
        ' Stages the result of Clone() on the source's dataset, then performs the parameterless
        ' Insert, whose result is returned after ds is re-fetched.
        da.Insert(Table.ds.Clone())
        Dim b As Boolean = da.Insert()
        ds = DirectCast(da.GetDataSet(), MTACISTRDataSet)
        Return b
    End Function

    Public Function Zap() As Boolean Implements IMTACISTR.Zap
        ' The data object's result is passed straight back.
        Return da.Zap()
    End Function
#End Region

End Class
