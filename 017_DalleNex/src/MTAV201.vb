''' <summary>
''' Gives typed access to a record table whose key is a single type string and whose records also
''' hold an indexed set of rate strings. It does this by delegating to a DAL table object (moTb) and
''' a cast view of its current record (moDal). Callers open the file, set or search key values, and
''' move with the Find methods. Each Find and each Insert re-reads moDal from moTb.CurrentTable so
''' property reads match the record that moTb now holds. Clone and Insert copy record data, so the
''' source object and the stored or cloned record stay independent.
''' </summary>
Public Class MTAV201
    Implements IMTAV201
 
    ''' <summary>
    ''' Owns the file, cursor, counts and write operations; every non-field member delegates to it.
    ''' </summary>
    Private moTb As DalleNex.DAL.MTAV201    'Preferred Data Object
    ''' <summary>
    ''' Friend so other instances can reach its buffer in Clone and InsertFromSimilarTable. It is
    ''' replaced after navigation and inserts, so hold no references to it.
    ''' </summary>
    Friend moDal As DalleNex.DAL.Table.MTAV201


    ''' <summary>
    ''' Creates the DAL object and takes the initial record view, so properties can be used before
    ''' Open.
    ''' </summary>
    Public Sub New()
        Try
            moTb = New DalleNex.DAL.MTAV201
            moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAV201)
        Catch ex As Exception
            ' Rethrows to the caller, so construction fails whenever the DAL object cannot be
            ' built.
            Throw ex
        End Try
    End Sub

    Public Property sType As String Implements IMTAV201.sType
        Get
            Return moDal.sType
        End Get
        Set(ByVal Value As String)
            moDal.sType = Value
        End Set
    End Property

    ''' <summary>
    ''' Indexed field with no Implements clause, so it is reachable only through the class type and
    ''' not through IMTAV201. The index x is passed through unchecked to moDal.sRate.
    ''' </summary>
    Public Property sRate(ByVal x As Integer) As String
        Get
            Return moDal.sRate(x)
        End Get
        Set(ByVal Value As String)
            moDal.sRate(x) = Value
        End Set
    End Property

   ''' <summary>
   ''' Compares the file's reported record length with the length computed from the layout; a
   ''' mismatch returns False.
   ''' </summary>
   Public Function RecordLengthIsValid() As Boolean Implements IMTAV201.RecordLengthIsValid
        Return moTb.Length = moDal.CalculateCurrentLengthOfTable
    End Function

    Public Function GetLastError() As Integer Implements IMTAV201.GetLastError
        Return moTb.GetLastError
    End Function

    ''' <summary>
    ''' The new instance builds its own table object and receives a copy of the record buffer only;
    ''' it is not opened.
    ''' </summary>
    Public Function Clone() As IMTAV201 Implements IMTAV201.Clone
        Dim loTb As New DalleNex.MTAV201
        loTb.moDal.moBuf.Copy(moDal.moBuf)
        Return loTb
    End Function

    Public Function CRC() As Integer Implements IMTAV201.CRC
        Return moDal.CalculateCRC
    End Function

    Public ReadOnly Property TableName() As String Implements IMTAV201.TableName
        Get
            Return moTb.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTAV201.Count
        Get
            Return moTb.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTAV201.Length
        Get
            Return moTb.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTAV201.ReIndex
        Return moTb.ReIndex
    End Function

    ''' <summary>
    ''' DataPath is required. FileName defaults to empty, with normal mode and no transaction, all
    ''' passed through to moTb.Open.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAV201.Open
        Return moTb.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTAV201.Close
        Return moTb.Close
    End Function

    ''' <summary>
    ''' SearchByType makes the same call, so the two are interchangeable.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sType As String) Implements IMTAV201.SearchByKey0
        Call moTb.Search(sType)
    End Sub

    Public Sub SearchByType(ByVal sType As String) Implements IMTAV201.SearchByType
        Call moTb.Search(sType)
    End Sub

    ''' <summary>
    ''' Calls Search with no key value, unlike the two methods above.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAV201.PopulateKey0
        Call moTb.Search()
    End Sub

    ''' <summary>
    ''' Every Find method runs the move on moTb first and only then re-casts CurrentTable. This
    ''' keeps sType and sRate reading the located record, and the return value is moTb's result.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAV201.FindLessOrEqual
        Dim e As Boolean = moTb.FindLessOrEqual(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAV201)
        Return e
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAV201.FindLessThan
        Dim e As Boolean = moTb.FindLessThan(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAV201)
        Return e
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAV201.FindLast
        Dim e As Boolean = moTb.FindLast(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAV201)
        Return e
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAV201.FindPrevious
        Dim e As Boolean = moTb.FindPrevious(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAV201)
        Return e
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAV201.FindExact
        Dim e As Boolean = moTb.FindExact(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAV201)
        Return e
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAV201.FindNext
        Dim e As Boolean = moTb.FindNext(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAV201)
        Return e
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAV201.FindFirst
        Dim e As Boolean = moTb.FindFirst(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAV201)
        Return e
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAV201.FindNearest
        Dim e As Boolean = moTb.FindNearest(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAV201)
        Return e
    End Function

    Public Function Update() As Boolean Implements IMTAV201.Update
        Return moTb.Update
    End Function

   ''' <summary>
   ''' Routes through InsertFromSimilarTable with Me, so the record held in this object is the one
   ''' written.
   ''' </summary>
   Public Function Insert() As Boolean Implements IMTAV201.Insert
        Return InsertFromSimilarTable(Me)
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As DalleNex.MTAV201) As Boolean Implements IMTAV201.InsertFromSimilarTable
        ' Clones the source record into moTb.Data, so the passed object's later edits cannot alter
        ' the inserted data.
        moTb.Data = Table.moDal.Clone

        Dim e As Boolean = moTb.Insert
        ' Re-read after the insert so that properties show the record moTb holds afterwards.
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAV201)
        Return e
    End Function

    Public Function Zap() As Boolean Implements IMTAV201.Zap
        Return moTb.Zap
    End Function
    
End Class
