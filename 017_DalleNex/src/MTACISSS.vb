' Wraps one MTACISSSDataSet record, with Int32 date and identifier fields, Short year and month
' fields, Currency-marshalled amounts and strings, behind typed properties. All table work goes to
' an MTACISSSData object made in the constructor. The constructor only builds the objects; Open
' attaches a table. After that, a SearchBy or PopulateKey call picks one of three keys and the
' Find functions move through it, re-fetching the dataset after every move. Inserts stage a clone
' of the dataset, write it, and re-fetch. Clone produces a new, unopened instance carrying the
' same field values.
Imports System.Runtime.InteropServices

Public Class MTACISSS
    Implements IMTACISSS

#Region " Data Object Variable Declarations "

    ''' <summary>
    ''' Assigned only in the constructor, and every table operation in this class is routed through
    ''' it.
    ''' </summary>
    Private da As MTACISSSData
    ''' <summary>
    ''' Backing store for all properties. Find calls and inserts reassign it from the data object,
    ''' so properties always read whichever instance was fetched last.
    ''' </summary>
    Friend ds As MTACISSSDataSet

#End Region

#Region " Data Object Properties - MTACISSS "

    ''' <summary>
    ''' The sole field of key 0. Get and set act on ds at call time, with no local copy.
    ''' </summary>
    Public Property lUniqueID As Int32 Implements IMTACISSS.lUniqueID
        Get
            Return ds.lUniqueID
        End Get
        Set(ByVal value As Int32)
            ds.lUniqueID = value
        End Set
    End Property

    Public Property dSubmissionDate As Int32 Implements IMTACISSS.dSubmissionDate
        Get
            Return ds.dSubmissionDate
        End Get
        Set(ByVal value As Int32)
            ds.dSubmissionDate = value
        End Set
    End Property

    ''' <summary>
    ''' Short, so the range is -32768 to 32767. Together with iTaxMonth it forms key 1, in that
    ''' order.
    ''' </summary>
    Public Property iTaxYear As Short Implements IMTACISSS.iTaxYear
        Get
            Return ds.iTaxYear
        End Get
        Set(ByVal value As Short)
            ds.iTaxYear = value
        End Set
    End Property

    Public Property iTaxMonth As Short Implements IMTACISSS.iTaxMonth
        Get
            Return ds.iTaxMonth
        End Get
        Set(ByVal value As Short)
            ds.iTaxMonth = value
        End Set
    End Property

    Public Property lSubcontractorCount As Int32 Implements IMTACISSS.lSubcontractorCount
        Get
            Return ds.lSubcontractorCount
        End Get
        Set(ByVal value As Int32)
            ds.lSubcontractorCount = value
        End Set
    End Property

    ''' <summary>
    ''' The Currency marshalling attribute, shared with cWithheld and cPaid, means COM callers see a
    ''' 64-bit integer scaled by 10,000; 250.75 crosses as 2507500.
    ''' </summary>
    Public Property cTotal As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACISSS.cTotal
        Get
            Return ds.cTotal
        End Get
        Set(ByVal value As Decimal)
            ds.cTotal = value
        End Set
    End Property

    Public Property cWithheld As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACISSS.cWithheld
        Get
            Return ds.cWithheld
        End Get
        Set(ByVal value As Decimal)
            ds.cWithheld = value
        End Set
    End Property

    Public Property cPaid As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACISSS.cPaid
        Get
            Return ds.cPaid
        End Get
        Set(ByVal value As Decimal)
            ds.cPaid = value
        End Set
    End Property

    Public Property sUser As String Implements IMTACISSS.sUser
        Get
            Return ds.sUser
        End Get
        Set(ByVal value As String)
            ds.sUser = value
        End Set
    End Property

    Public Property sStatus As String Implements IMTACISSS.sStatus
        Get
            Return ds.sStatus
        End Get
        Set(ByVal value As String)
            ds.sStatus = value
        End Set
    End Property

    ''' <summary>
    ''' The only field of key 2, searched through the Search(String) overload.
    ''' </summary>
    Public Property sCorrelationID As String Implements IMTACISSS.sCorrelationID
        Get
            Return ds.sCorrelationID
        End Get
        Set(ByVal value As String)
            ds.sCorrelationID = value
        End Set
    End Property

#End Region

#Region " Data Object Functions - MTACISSS "

    Public Function RecordLengthIsValid() As Boolean Implements IMTACISSS.RecordLengthIsValid
        ' True only when the data object's reported length matches RecordLength(); 96 against 100
        ' gives False.
        Return (da.Length = ds.RecordLength())
    End Function

    Public Function GetLastError() As Integer Implements IMTACISSS.GetLastError
        Return da.GetLastError
    End Function

    Public Function Clone() As IMTACISSS Implements IMTACISSS.Clone
        Dim N As New MTACISSS()
        ' Only dbValues are copied. The new instance's own data object comes from its constructor
        ' and has not been opened.
        N.ds.dbValues.Copy(ds.dbValues)
        Return N
    End Function

    Public Function CRC() As Integer Implements IMTACISSS.CRC
        Return ds.CRC()
    End Function

    Public Sub New()
        Try
            ' A failure here is rethrown to the caller, so no instance is produced.
            da = New MTACISSSData
            ds = DirectCast(da.GetDataSet(), MTACISSSDataSet)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public ReadOnly Property TableName As String Implements IMTACISSS.TableName
        Get
            Return da.TableName
        End Get
    End Property

    Public ReadOnly Property Count As Int32 Implements IMTACISSS.Count
        Get
            Return da.Count
        End Get
    End Property

    Public ReadOnly Property Length As Int32 Implements IMTACISSS.Length
        Get
            Return da.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTACISSS.ReIndex
        Return da.ReIndex()
    End Function

    Public Function Open(ByVal DataPath As String, _
                         Optional ByVal FileName As String = "", _
                         Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                         Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTACISSS.Open
        ' Arguments are forwarded unchanged, with btrOpen.Normal and eTrxIDs.eTrxNone as the
        ' defaults.
        Return da.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTACISSS.Close
        Return da.Close()
    End Function

#Region " MTACISSS Key 0 Functions "

    '''<summary>
    ''' Populates the data object by searching using key 0.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUniqueID As Int32) Implements IMTACISSS.SearchByKey0
        ' Both key 0 entry points call Search(Int32) with the same value.
        da.Search(lUniqueID)
    End Sub

    '''<summary>
    ''' Populates the data object by searching on UniqueID.
    ''' </summary>
    Public Sub SearchByUniqueID(ByVal lUniqueID As Int32) Implements IMTACISSS.SearchByUniqueID
        da.Search(lUniqueID)
    End Sub

    Public Sub PopulateKey0() Implements IMTACISSS.PopulateKey0
        ' The parameterless Search() serves key 0. Keys 1 and 2 are populated through the named
        ' SearchKey1() and SearchKey2().
        da.Search()
    End Sub
#End Region

#Region " MTACISSS Key 1 Functions "

    '''<summary>
    ''' Populates the data object by searching using key 1.
    ''' </summary>
    Public Sub SearchByKey1(ByVal iTaxYear As Short, ByVal iTaxMonth As Short) Implements IMTACISSS.SearchByKey1
        ' Two Short arguments select Search(Short, Short), a signature distinct from the Int32 and
        ' String overloads, so the plain Search name suffices.
        da.Search(iTaxYear, iTaxMonth)
    End Sub

    '''<summary>
    ''' Populates the data object by searching on TaxYearTaxMonth.
    ''' </summary>
    Public Sub SearchByTaxYearTaxMonth(ByVal iTaxYear As Short, ByVal iTaxMonth As Short) Implements IMTACISSS.SearchByTaxYearTaxMonth
        da.Search(iTaxYear, iTaxMonth)
    End Sub

    Public Sub PopulateKey1() Implements IMTACISSS.PopulateKey1
        da.SearchKey1()
    End Sub
#End Region

#Region " MTACISSS Key 2 Functions "

    '''<summary>
    ''' Populates the data object by searching using key 2.
    ''' </summary>
    Public Sub SearchByKey2(ByVal sCorrelationID As String) Implements IMTACISSS.SearchByKey2
        ' Search(String) differs from key 0's Search(Int32) by parameter type, so both keys share
        ' the Search name.
        da.Search(sCorrelationID)
    End Sub

    '''<summary>
    ''' Populates the data object by searching on CorrelationID.
    ''' </summary>
    Public Sub SearchByCorrelationID(ByVal sCorrelationID As String) Implements IMTACISSS.SearchByCorrelationID
        da.Search(sCorrelationID)
    End Sub

    Public Sub PopulateKey2() Implements IMTACISSS.PopulateKey2
        da.SearchKey2()
    End Sub
#End Region


    Public Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSS.FindLessOrEqual
        ' The move's result is stored before ds is reassigned, so the returned Boolean comes from
        ' the move and the properties show the new record.
        Dim b As Boolean = da.FindLessOrEqual(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSSDataSet)
        Return b
    End Function

    Public Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSS.FindLessThan
        Dim b As Boolean = da.FindLessThan(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSSDataSet)
        Return b
    End Function

    Public Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSS.FindLast
        Dim b As Boolean = da.FindLast(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSSDataSet)
        Return b
    End Function

    Public Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSS.FindPrevious
        Dim b As Boolean = da.FindPrevious(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSSDataSet)
        Return b
    End Function

    Public Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSS.FindExact
        Dim b As Boolean = da.FindExact(LockType:=LockType)
        ' As in every Find here, ds is reassigned even when the call returns False.
        ds = DirectCast(da.GetDataSet(), MTACISSSDataSet)
        Return b
    End Function

    Public Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSS.FindNext
        Dim b As Boolean = da.FindNext(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSSDataSet)
        Return b
    End Function

    Public Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSS.FindFirst
        Dim b As Boolean = da.FindFirst(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSSDataSet)
        Return b
    End Function

    Public Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSS.FindNearest
        Dim b As Boolean = da.FindNearest(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSSDataSet)
        Return b
    End Function

    Public Function Update() As Boolean Implements IMTACISSS.Update
        ' The result is returned without reassigning ds, unlike the Find functions.
        Return da.Update()
    End Function

    Public Function Insert() As Boolean Implements IMTACISSS.Insert
        Return InsertFromSimilarTable(Me)
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTACISSS) As Boolean Implements IMTACISSS.InsertFromSimilarTable
        ' First hands the data object the result of Clone() on the source's dataset, then calls
        ' the parameterless Insert. Only that second call's Boolean is returned, and ds is
        ' reassigned afterwards whatever the outcome.
        da.Insert(Table.ds.Clone())
        Dim b As Boolean = da.Insert()
        ds = DirectCast(da.GetDataSet(), MTACISSSDataSet)
        Return b
    End Function

    Public Function Zap() As Boolean Implements IMTACISSS.Zap
        ' The data object's result is passed straight back, with no change to ds in this class.
        Return da.Zap()
    End Function
#End Region

End Class
