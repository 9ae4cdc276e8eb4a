' Exposes the fields of one record as typed properties over an MTACFLOWDataSet, which an
' MTACFLOWData object hands out in the constructor, and forwards every table operation to that
' data object. Properties hold no values of their own: each get and set goes to whichever dataset
' instance is current. Opening the table is a separate call from construction. After Open, a
' SearchBy or PopulateKey call picks a key, and the Find functions move through records,
' re-fetching the dataset each time so the properties show the record reached. Insert, Update and
' Zap write through the same data object, and Clone copies field values into a new, unopened
' instance.
Imports System.Runtime.InteropServices

Public Class MTACFLOW
    Implements IMTACFLOW

#Region " Data Object Variable Declarations "

    ''' <summary>
    ''' Created once in the constructor and never reassigned. Opening, closing, key searches, Find
    ''' moves, Insert, Update, Zap, ReIndex and error codes all go through it.
    ''' </summary>
    Private da As MTACFLOWData
    ''' <summary>
    ''' Current record buffer behind every property. It is reassigned after each Find call and after
    ''' InsertFromSimilarTable, taking what the data object then returns, so a reference taken
    ''' earlier may not be the one the properties now use. Friend access exposes it to other code in
    ''' the assembly, and InsertFromSimilarTable reads it from the source table.
    ''' </summary>
    Friend ds As MTACFLOWDataSet

#End Region

#Region " Data Object Properties - MTACFLOW "

    ''' <summary>
    ''' No property caches a value: get and set act on ds at the moment of the call. A value set
    ''' before a Find is therefore not seen through this object if that Find leaves ds pointing at a
    ''' different dataset instance.
    ''' </summary>
    Public Property lUniqueID As Int32 Implements IMTACFLOW.lUniqueID
        Get
            Return ds.lUniqueID
        End Get
        Set(ByVal value As Int32)
            ds.lUniqueID = value
        End Set
    End Property

    Public Property sCode As String Implements IMTACFLOW.sCode
        Get
            Return ds.sCode
        End Get
        Set(ByVal value As String)
            ds.sCode = value
        End Set
    End Property

    Public Property lTrxType As Int32 Implements IMTACFLOW.lTrxType
        Get
            Return ds.lTrxType
        End Get
        Set(ByVal value As Int32)
            ds.lTrxType = value
        End Set
    End Property

    ''' <summary>
    ''' Held as an Int32, not a Date, and passed in that same form to the key 1, 3 and 4 searches
    ''' below.
    ''' </summary>
    Public Property dDueDate As Int32 Implements IMTACFLOW.dDueDate
        Get
            Return ds.dDueDate
        End Get
        Set(ByVal value As Int32)
            ds.dDueDate = value
        End Set
    End Property

    Public Property sDescription As String Implements IMTACFLOW.sDescription
        Get
            Return ds.sDescription
        End Get
        Set(ByVal value As String)
            ds.sDescription = value
        End Set
    End Property

    ''' <summary>
    ''' MarshalAs on the property type makes COM callers see this Decimal as Currency, a 64-bit
    ''' integer scaled by 10,000, so 12.5 crosses as 125000. This attribute is why the file imports
    ''' System.Runtime.InteropServices.
    ''' </summary>
    Public Property cAmt As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACFLOW.cAmt
        Get
            Return ds.cAmt
        End Get
        Set(ByVal value As Decimal)
            ds.cAmt = value
        End Set
    End Property

    ''' <summary>
    ''' The only field of key 2, reached through SearchByKey2 or SearchByOrdNum.
    ''' </summary>
    Public Property lOrdNum As Int32 Implements IMTACFLOW.lOrdNum
        Get
            Return ds.lOrdNum
        End Get
        Set(ByVal value As Int32)
            ds.lOrdNum = value
        End Set
    End Property

    Public Property sTrxRef As String Implements IMTACFLOW.sTrxRef
        Get
            Return ds.sTrxRef
        End Get
        Set(ByVal value As String)
            ds.sTrxRef = value
        End Set
    End Property

#End Region

#Region " Data Object Functions - MTACFLOW "

    Public Function RecordLengthIsValid() As Boolean Implements IMTACFLOW.RecordLengthIsValid
        ' True only when the length reported by the data object equals the dataset's
        ' RecordLength(); a reported 120 against a RecordLength of 118 gives False.
        Return (da.Length = ds.RecordLength())
    End Function

    Public Function GetLastError() As Integer Implements IMTACFLOW.GetLastError
        ' The Boolean results of the other calls carry no cause; this passes through the data
        ' object's own error value.
        Return da.GetLastError
    End Function

    Public Function Clone() As IMTACFLOW Implements IMTACFLOW.Clone
        ' The new instance builds its own data object and dataset in its constructor, and only
        ' dbValues are then copied across. Its data object has had no Open call, so the clone
        ' carries values without being attached to an opened table.
        Dim N As New MTACFLOW()
        N.ds.dbValues.Copy(ds.dbValues)
        Return N
    End Function

    Public Function CRC() As Integer Implements IMTACFLOW.CRC
        Return ds.CRC()
    End Function

    Public Sub New()
        Try
            ' If either step throws, the catch only rethrows, so the exception reaches the caller
            ' and no instance is produced.
            da = New MTACFLOWData
            ds = DirectCast(da.GetDataSet(), MTACFLOWDataSet)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public ReadOnly Property TableName As String Implements IMTACFLOW.TableName
        Get
            Return da.TableName
        End Get
    End Property

    Public ReadOnly Property Count As Int32 Implements IMTACFLOW.Count
        Get
            Return da.Count
        End Get
    End Property

    Public ReadOnly Property Length As Int32 Implements IMTACFLOW.Length
        Get
            Return da.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTACFLOW.ReIndex
        Return da.ReIndex()
    End Function

    Public Function Open(ByVal DataPath As String, _
                         Optional ByVal FileName As String = "", _
                         Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                         Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTACFLOW.Open
        ' All four arguments pass through unchanged, including the defaults btrOpen.Normal and
        ' eTrxIDs.eTrxNone when they are omitted.
        Return da.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTACFLOW.Close
        Return da.Close()
    End Function

#Region " MTACFLOW Key 0 Functions "

    '''<summary>
    ''' Populates the data object by searching using key 0.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUniqueID As Int32) Implements IMTACFLOW.SearchByKey0
        ' Uses the same da.Search(Int32) overload as SearchByUniqueID below, so the two names
        ' behave identically.
        da.Search(lUniqueID)
    End Sub

    '''<summary>
    ''' Populates the data object by searching on UniqueID.
    ''' </summary>
    Public Sub SearchByUniqueID(ByVal lUniqueID As Int32) Implements IMTACFLOW.SearchByUniqueID
        da.Search(lUniqueID)
    End Sub

    Public Sub PopulateKey0() Implements IMTACFLOW.PopulateKey0
        ' Key 0 is populated through the parameterless Search(), whereas keys 1 to 4 use the named
        ' SearchKey1() to SearchKey4().
        da.Search()
    End Sub
#End Region

#Region " MTACFLOW Key 1 Functions "

    '''<summary>
    ''' Populates the data object by searching using key 1.
    ''' </summary>
    Public Sub SearchByKey1(ByVal lTrxType As Int32, ByVal dDueDate As Int32) Implements IMTACFLOW.SearchByKey1
        ' Two Int32 arguments select Search(Int32, Int32), a signature distinct from key 0's
        ' single Int32.
        da.Search(lTrxType, dDueDate)
    End Sub

    '''<summary>
    ''' Populates the data object by searching on TrxTypeDueDate.
    ''' </summary>
    Public Sub SearchByTrxTypeDueDate(ByVal lTrxType As Int32, ByVal dDueDate As Int32) Implements IMTACFLOW.SearchByTrxTypeDueDate
        da.Search(lTrxType, dDueDate)
    End Sub

    Public Sub PopulateKey1() Implements IMTACFLOW.PopulateKey1
        da.SearchKey1()
    End Sub
#End Region

#Region " MTACFLOW Key 2 Functions "

    '''<summary>
    ''' Populates the data object by searching using key 2.
    ''' </summary>
    Public Sub SearchByKey2(ByVal lOrdNum As Int32) Implements IMTACFLOW.SearchByKey2
        ' Key 2 takes one Int32 like key 0. An overload cannot repeat the signature Search(Int32),
        ' so this key goes through the separately named SearchKey2.
        da.SearchKey2(lOrdNum)
    End Sub

    '''<summary>
    ''' Populates the data object by searching on OrdNum.
    ''' </summary>
    Public Sub SearchByOrdNum(ByVal lOrdNum As Int32) Implements IMTACFLOW.SearchByOrdNum
        da.SearchKey2(lOrdNum)
    End Sub

    Public Sub PopulateKey2() Implements IMTACFLOW.PopulateKey2
        da.SearchKey2()
    End Sub
#End Region

#Region " MTACFLOW Key 3 Functions "

    '''<summary>
    ''' Populates the data object by searching using key 3.
    ''' </summary>
    Public Sub SearchByKey3(ByVal dDueDate As Int32) Implements IMTACFLOW.SearchByKey3
        ' Key 3 is also a single Int32, so it too needs its own name, SearchKey3, rather than a
        ' Search overload.
        da.SearchKey3(dDueDate)
    End Sub

    '''<summary>
    ''' Populates the data object by searching on DueDate.
    ''' </summary>
    Public Sub SearchByDueDate(ByVal dDueDate As Int32) Implements IMTACFLOW.SearchByDueDate
        da.SearchKey3(dDueDate)
    End Sub

    Public Sub PopulateKey3() Implements IMTACFLOW.PopulateKey3
        da.SearchKey3()
    End Sub
#End Region

#Region " MTACFLOW Key 4 Functions "

    '''<summary>
    ''' Populates the data object by searching using key 4.
    ''' </summary>
    Public Sub SearchByKey4(ByVal sCode As String, ByVal dDueDate As Int32) Implements IMTACFLOW.SearchByKey4
        ' (String, Int32) is a signature no other key here uses, so this key can share the Search
        ' name with keys 0 and 1.
        da.Search(sCode, dDueDate)
    End Sub

    '''<summary>
    ''' Populates the data object by searching on CodeDueDate.
    ''' </summary>
    Public Sub SearchByCodeDueDate(ByVal sCode As String, ByVal dDueDate As Int32) Implements IMTACFLOW.SearchByCodeDueDate
        da.Search(sCode, dDueDate)
    End Sub

    Public Sub PopulateKey4() Implements IMTACFLOW.PopulateKey4
        da.SearchKey4()
    End Sub
#End Region

    Public Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACFLOW.FindLessOrEqual
        ' The result is captured before ds is reassigned from the data object, so properties show
        ' the record just reached and the Boolean still reflects the move itself. LockType
        ' defaults to btrLock.None and is forwarded by name.
        Dim b As Boolean = da.FindLessOrEqual(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACFLOWDataSet)
        Return b
    End Function

    Public Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACFLOW.FindLessThan
        Dim b As Boolean = da.FindLessThan(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACFLOWDataSet)
        Return b
    End Function

    Public Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACFLOW.FindLast
        Dim b As Boolean = da.FindLast(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACFLOWDataSet)
        Return b
    End Function

    Public Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACFLOW.FindPrevious
        Dim b As Boolean = da.FindPrevious(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACFLOWDataSet)
        Return b
    End Function

    Public Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACFLOW.FindExact
        Dim b As Boolean = da.FindExact(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACFLOWDataSet)
        Return b
    End Function

    Public Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACFLOW.FindNext
        Dim b As Boolean = da.FindNext(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACFLOWDataSet)
        Return b
    End Function

    Public Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACFLOW.FindFirst
        Dim b As Boolean = da.FindFirst(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACFLOWDataSet)
        Return b
    End Function

    Public Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACFLOW.FindNearest
        ' As with every Find above, ds is reassigned even when the call returns False.
        Dim b As Boolean = da.FindNearest(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACFLOWDataSet)
        Return b
    End Function

    Public Function Update() As Boolean Implements IMTACFLOW.Update
        ' Unlike the Find functions, ds is left as it is afterwards.
        Return da.Update()
    End Function

    Public Function Insert() As Boolean Implements IMTACFLOW.Insert
        ' Inserting this record passes Me as the source, so both insert paths share one
        ' implementation.
        Return InsertFromSimilarTable(Me)
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTACFLOW) As Boolean Implements IMTACFLOW.InsertFromSimilarTable
        ' Two calls are made here. The first hands the data object the result of Clone() on the
        ' source's dataset rather than the source's own reference. Only the second, parameterless
        ' Insert supplies the Boolean that is returned.
        da.Insert(Table.ds.Clone())
        Dim b As Boolean = da.Insert()
        ' Reassigned whether or not the insert succeeded, so this instance's properties follow the
        ' data object's current dataset.
        ds = DirectCast(da.GetDataSet(), MTACFLOWDataSet)
        Return b
    End Function

    Public Function Zap() As Boolean Implements IMTACFLOW.Zap
        ' The result is forwarded as is, with no confirmation step and no change to ds in this
        ' class.
        Return da.Zap()
    End Function
#End Region

End Class
