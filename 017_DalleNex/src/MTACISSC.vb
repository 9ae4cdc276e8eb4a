''' <summary>
''' Exposes the fields of one MTACISSCDataSet record as string and Int32 properties and forwards
''' table work to an MTACISSCData object created in the constructor. Every property reads or writes
''' the dataset instance current at the time of the call. After Open, callers pick a key with a
''' SearchBy or PopulateKey call and move with the Find functions. Each Find re-fetches the dataset
''' from the data object so the properties reflect the new position. Inserts stage a clone of a
''' dataset, then write, then re-fetch. None of the fields is a Decimal, so no Currency marshalling
''' or InteropServices import is involved.
''' </summary>
Public Class MTACISSC
    Implements IMTACISSC

#Region " Data Object Variable Declarations "

    ''' <summary>
    ''' Set once in the constructor and never replaced. Opening, searches, positioning, writes,
    ''' ReIndex and error codes are all delegated to it.
    ''' </summary>
    Private da As MTACISSCData
    ''' <summary>
    ''' Record buffer behind every property. Each Find and each insert reassigns it from the data
    ''' object, so code holding an older reference may be reading a dataset the properties no longer
    ''' use.
    ''' </summary>
    Friend ds As MTACISSCDataSet

#End Region

#Region " Data Object Properties - MTACISSC "

    ''' <summary>
    ''' The sole field of key 0. Like every property here, it stores nothing locally: get and set go
    ''' straight to the current ds.
    ''' </summary>
    Public Property lNamID As Int32 Implements IMTACISSC.lNamID
        Get
            Return ds.lNamID
        End Get
        Set(ByVal value As Int32)
            ds.lNamID = value
        End Set
    End Property

    ''' <summary>
    ''' Appears in two keys: alone as key 1, and as the second part of key 2 after
    ''' sVerificationStatus.
    ''' </summary>
    Public Property sPLCode As String Implements IMTACISSC.sPLCode
        Get
            Return ds.sPLCode
        End Get
        Set(ByVal value As String)
            ds.sPLCode = value
        End Set
    End Property

    Public Property sBusType As String Implements IMTACISSC.sBusType
        Get
            Return ds.sBusType
        End Get
        Set(ByVal value As String)
            ds.sBusType = value
        End Set
    End Property

    Public Property sUseLegalName As String Implements IMTACISSC.sUseLegalName
        Get
            Return ds.sUseLegalName
        End Get
        Set(ByVal value As String)
            ds.sUseLegalName = value
        End Set
    End Property

    Public Property sTradingName As String Implements IMTACISSC.sTradingName
        Get
            Return ds.sTradingName
        End Get
        Set(ByVal value As String)
            ds.sTradingName = value
        End Set
    End Property

    Public Property sLegalName As String Implements IMTACISSC.sLegalName
        Get
            Return ds.sLegalName
        End Get
        Set(ByVal value As String)
            ds.sLegalName = value
        End Set
    End Property

    Public Property sForename As String Implements IMTACISSC.sForename
        Get
            Return ds.sForename
        End Get
        Set(ByVal value As String)
            ds.sForename = value
        End Set
    End Property

    Public Property sMiddlename As String Implements IMTACISSC.sMiddlename
        Get
            Return ds.sMiddlename
        End Get
        Set(ByVal value As String)
            ds.sMiddlename = value
        End Set
    End Property

    Public Property sSurname As String Implements IMTACISSC.sSurname
        Get
            Return ds.sSurname
        End Get
        Set(ByVal value As String)
            ds.sSurname = value
        End Set
    End Property

    Public Property sNINO As String Implements IMTACISSC.sNINO
        Get
            Return ds.sNINO
        End Get
        Set(ByVal value As String)
            ds.sNINO = value
        End Set
    End Property

    Public Property sUTR As String Implements IMTACISSC.sUTR
        Get
            Return ds.sUTR
        End Get
        Set(ByVal value As String)
            ds.sUTR = value
        End Set
    End Property

    Public Property sCoRegNo As String Implements IMTACISSC.sCoRegNo
        Get
            Return ds.sCoRegNo
        End Get
        Set(ByVal value As String)
            ds.sCoRegNo = value
        End Set
    End Property

    ''' <summary>
    ''' Kept as an Int32 rather than a Date; the setter writes the number exactly as given.
    ''' </summary>
    Public Property dLastVerified As Int32 Implements IMTACISSC.dLastVerified
        Get
            Return ds.dLastVerified
        End Get
        Set(ByVal value As Int32)
            ds.dLastVerified = value
        End Set
    End Property

    ''' <summary>
    ''' The leading field of key 2. Records are therefore grouped by this value first and by sPLCode
    ''' within it when searched on that key.
    ''' </summary>
    Public Property sVerificationStatus As String Implements IMTACISSC.sVerificationStatus
        Get
            Return ds.sVerificationStatus
        End Get
        Set(ByVal value As String)
            ds.sVerificationStatus = value
        End Set
    End Property

    Public Property sVerificationRef As String Implements IMTACISSC.sVerificationRef
        Get
            Return ds.sVerificationRef
        End Get
        Set(ByVal value As String)
            ds.sVerificationRef = value
        End Set
    End Property

    Public Property sPaymentFrequency As String Implements IMTACISSC.sPaymentFrequency
        Get
            Return ds.sPaymentFrequency
        End Get
        Set(ByVal value As String)
            ds.sPaymentFrequency = value
        End Set
    End Property

    Public Property sPartnershipUTR As String Implements IMTACISSC.sPartnershipUTR
        Get
            Return ds.sPartnershipUTR
        End Get
        Set(ByVal value As String)
            ds.sPartnershipUTR = value
        End Set
    End Property

    Public Property sPartnershipName As String Implements IMTACISSC.sPartnershipName
        Get
            Return ds.sPartnershipName
        End Get
        Set(ByVal value As String)
            ds.sPartnershipName = value
        End Set
    End Property

    Public Property sPre07Type As String Implements IMTACISSC.sPre07Type
        Get
            Return ds.sPre07Type
        End Get
        Set(ByVal value As String)
            ds.sPre07Type = value
        End Set
    End Property

    Public Property sPre07CardOrCert As String Implements IMTACISSC.sPre07CardOrCert
        Get
            Return ds.sPre07CardOrCert
        End Get
        Set(ByVal value As String)
            ds.sPre07CardOrCert = value
        End Set
    End Property

    Public Property sPre07Reference As String Implements IMTACISSC.sPre07Reference
        Get
            Return ds.sPre07Reference
        End Get
        Set(ByVal value As String)
            ds.sPre07Reference = value
        End Set
    End Property

    ''' <summary>
    ''' Setters store values as given. No range or ordering check is made here, so dPre07ValidFrom
    ''' and dPre07ValidTo are never compared with each other.
    ''' </summary>
    Public Property dPre07ValidFrom As Int32 Implements IMTACISSC.dPre07ValidFrom
        Get
            Return ds.dPre07ValidFrom
        End Get
        Set(ByVal value As Int32)
            ds.dPre07ValidFrom = value
        End Set
    End Property

    Public Property dPre07ValidTo As Int32 Implements IMTACISSC.dPre07ValidTo
        Get
            Return ds.dPre07ValidTo
        End Get
        Set(ByVal value As Int32)
            ds.dPre07ValidTo = value
        End Set
    End Property

    Public Property sUnused As String Implements IMTACISSC.sUnused
        Get
            Return ds.sUnused
        End Get
        Set(ByVal value As String)
            ds.sUnused = value
        End Set
    End Property

#End Region

#Region " Data Object Functions - MTACISSC "

    ''' <summary>
    ''' Compares the length the data object reports with the dataset's RecordLength(). For example,
    ''' 200 against 200 gives True, and any difference gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTACISSC.RecordLengthIsValid
        Return (da.Length = ds.RecordLength())
    End Function

    ''' <summary>
    ''' Passes through the data object's error value, which gives detail that the Boolean results of
    ''' the other calls do not.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTACISSC.GetLastError
        Return da.GetLastError
    End Function

    Public Function Clone() As IMTACISSC Implements IMTACISSC.Clone
        ' The constructor of the new instance creates a fresh data object and dataset, and only
        ' dbValues are copied into it. Open has not been called on the clone's data object.
        Dim N As New MTACISSC()
        N.ds.dbValues.Copy(ds.dbValues)
        Return N
    End Function

    Public Function CRC() As Integer Implements IMTACISSC.CRC
        Return ds.CRC()
    End Function

    Public Sub New()
        Try
            ' The dataset must come from this data object; otherwise the Find and insert methods
            ' would later swap in a different instance. Any exception is rethrown, so no instance
            ' is produced.
            da = New MTACISSCData
            ds = DirectCast(da.GetDataSet(), MTACISSCDataSet)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public ReadOnly Property TableName As String Implements IMTACISSC.TableName
        Get
            Return da.TableName
        End Get
    End Property

    Public ReadOnly Property Count As Int32 Implements IMTACISSC.Count
        Get
            Return da.Count
        End Get
    End Property

    Public ReadOnly Property Length As Int32 Implements IMTACISSC.Length
        Get
            Return da.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTACISSC.ReIndex
        Return da.ReIndex()
    End Function

    Public Function Open(ByVal DataPath As String, _
                         Optional ByVal FileName As String = "", _
                         Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                         Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTACISSC.Open
        ' Forwards all arguments unchanged. FileName, OpenMode and TrxID fall back to the declared
        ' defaults when omitted.
        Return da.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTACISSC.Close
        Return da.Close()
    End Function

#Region " MTACISSC Key 0 Functions "

    '''<summary>
    ''' Populates the data object by searching using key 0.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lNamID As Int32) Implements IMTACISSC.SearchByKey0
        ' SearchByKey0 and SearchByNamID both call Search(Int32), so they are interchangeable.
        da.Search(lNamID)
    End Sub

    '''<summary>
    ''' Populates the data object by searching on NamID.
    ''' </summary>
    Public Sub SearchByNamID(ByVal lNamID As Int32) Implements IMTACISSC.SearchByNamID
        da.Search(lNamID)
    End Sub

    Public Sub PopulateKey0() Implements IMTACISSC.PopulateKey0
        ' Calls the parameterless Search() for key 0, whereas keys 1 and 2 use SearchKey1() and
        ' SearchKey2().
        da.Search()
    End Sub
#End Region

#Region " MTACISSC Key 1 Functions "

    '''<summary>
    ''' Populates the data object by searching using key 1.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sPLCode As String) Implements IMTACISSC.SearchByKey1
        ' A single String argument selects Search(String), which is distinct from key 0's
        ' Search(Int32), so no separately named method is needed.
        da.Search(sPLCode)
    End Sub

    '''<summary>
    ''' Populates the data object by searching on PLCode.
    ''' </summary>
    Public Sub SearchByPLCode(ByVal sPLCode As String) Implements IMTACISSC.SearchByPLCode
        da.Search(sPLCode)
    End Sub

    Public Sub PopulateKey1() Implements IMTACISSC.PopulateKey1
        da.SearchKey1()
    End Sub
#End Region

#Region " MTACISSC Key 2 Functions "

    '''<summary>
    ''' Populates the data object by searching using key 2.
    ''' </summary>
    Public Sub SearchByKey2(ByVal sVerificationStatus As String, ByVal sPLCode As String) Implements IMTACISSC.SearchByKey2
        ' Argument order follows the key, status first and then PL code. Swapping them would still
        ' compile because both are String, but it would search with the values reversed.
        da.Search(sVerificationStatus, sPLCode)
    End Sub

    '''<summary>
    ''' Populates the data object by searching on VerificationStatusPLCode.
    ''' </summary>
    Public Sub SearchByVerificationStatusPLCode(ByVal sVerificationStatus As String, ByVal sPLCode As String) Implements IMTACISSC.SearchByVerificationStatusPLCode
        da.Search(sVerificationStatus, sPLCode)
    End Sub

    Public Sub PopulateKey2() Implements IMTACISSC.PopulateKey2
        da.SearchKey2()
    End Sub
#End Region


    Public Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSC.FindLessOrEqual
        ' Keeps the move's Boolean, then reassigns ds from the data object so the properties show
        ' the record reached; the lock type defaults to btrLock.None.
        Dim b As Boolean = da.FindLessOrEqual(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSCDataSet)
        Return b
    End Function

    Public Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSC.FindLessThan
        Dim b As Boolean = da.FindLessThan(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSCDataSet)
        Return b
    End Function

    Public Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSC.FindLast
        Dim b As Boolean = da.FindLast(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSCDataSet)
        Return b
    End Function

    Public Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSC.FindPrevious
        Dim b As Boolean = da.FindPrevious(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSCDataSet)
        Return b
    End Function

    Public Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSC.FindExact
        ' ds is refreshed even when no exact match is found, so properties reflect whatever
        ' dataset the data object holds after a False.
        Dim b As Boolean = da.FindExact(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSCDataSet)
        Return b
    End Function

    Public Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSC.FindNext
        Dim b As Boolean = da.FindNext(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSCDataSet)
        Return b
    End Function

    Public Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSC.FindFirst
        Dim b As Boolean = da.FindFirst(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSCDataSet)
        Return b
    End Function

    Public Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSC.FindNearest
        Dim b As Boolean = da.FindNearest(LockType:=LockType)
        ds = DirectCast(da.GetDataSet(), MTACISSCDataSet)
        Return b
    End Function

    Public Function Update() As Boolean Implements IMTACISSC.Update
        ' Unlike the Find functions, ds is not reassigned after the update.
        Return da.Update()
    End Function

    Public Function Insert() As Boolean Implements IMTACISSC.Insert
        ' Uses this instance as its own source, so Insert and InsertFromSimilarTable follow the
        ' same steps.
        Return InsertFromSimilarTable(Me)
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTACISSC) As Boolean Implements IMTACISSC.InsertFromSimilarTable
        ' Stages the result of Clone() on the source's dataset with the data object, not the
        ' source's own dataset reference. The parameterless Insert that follows performs the write
        ' whose Boolean is returned.
        da.Insert(Table.ds.Clone())
        Dim b As Boolean = da.Insert()
        ' The reassignment happens regardless of success, so the properties follow whatever
        ' dataset the data object now exposes.
        ds = DirectCast(da.GetDataSet(), MTACISSCDataSet)
        Return b
    End Function

    Public Function Zap() As Boolean Implements IMTACISSC.Zap
        ' Returns the data object's result directly, with no confirmation and no change to ds
        ' here.
        Return da.Zap()
    End Function
#End Region

End Class
