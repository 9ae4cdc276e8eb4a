''' <summary>
''' Wraps one record-based data table as a typed object by passing every call through to a DAL table
''' object (moTb) and a typed view of its current record (moDal). Open must come first to reach a
''' file. The field properties then read and write the current record held by moDal. Search calls
''' pass key values to moTb, and the Find methods move through the file. After each Find and after
''' Insert, moDal is fetched again from moTb.CurrentTable, so the properties always read the record
''' that moTb now holds. Insert copies the record out with Clone before handing it to moTb.
''' </summary>
Public Class MTAUFONT
    Implements IMTAUFONT
 
    ''' <summary>
    ''' Table object that owns the file handle and cursor; the class talks to it for opening,
    ''' navigation, counts and writes.
    ''' </summary>
    Private moTb As DalleNex.DAL.MTAUFONT    'Preferred Data Object
    ''' <summary>
    ''' Typed view of moTb.CurrentTable. It is Friend so Clone and InsertFromSimilarTable can reach
    ''' the buffer of another instance. It is reassigned after navigation, so it must never be
    ''' cached outside this class.
    ''' </summary>
    Friend moDal As DalleNex.DAL.Table.MTAUFONT


    ''' <summary>
    ''' Builds the table object and takes its first typed record view at once, so the field
    ''' properties work even before Open is called.
    ''' </summary>
    Public Sub New()
        Try
            moTb = New DalleNex.DAL.MTAUFONT
            moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAUFONT)
        Catch ex As Exception
            ' Rethrows to the caller, so a failed DAL construction means no instance is returned.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Like every field property below, this goes straight to whatever record moDal points to at
    ''' the moment of the call. A value set before a Find can be lost if that Find swaps moDal for
    ''' another object.
    ''' </summary>
    Public Property sUser As String Implements IMTAUFONT.sUser
        Get
            Return moDal.sUser
        End Get
        Set(ByVal Value As String)
            moDal.sUser = Value
        End Set
    End Property

    Public Property sProg As String Implements IMTAUFONT.sProg
        Get
            Return moDal.sProg
        End Get
        Set(ByVal Value As String)
            moDal.sProg = Value
        End Set
    End Property

    Public Property iRepNo As Short Implements IMTAUFONT.iRepNo
        Get
            Return moDal.iRepNo
        End Get
        Set(ByVal Value As Short)
            moDal.iRepNo = Value
        End Set
    End Property

    Public Property sType As String Implements IMTAUFONT.sType
        Get
            Return moDal.sType
        End Get
        Set(ByVal Value As String)
            moDal.sType = Value
        End Set
    End Property

    Public Property iElement As Short Implements IMTAUFONT.iElement
        Get
            Return moDal.iElement
        End Get
        Set(ByVal Value As Short)
            moDal.iElement = Value
        End Set
    End Property

    Public Property sName As String Implements IMTAUFONT.sName
        Get
            Return moDal.sName
        End Get
        Set(ByVal Value As String)
            moDal.sName = Value
        End Set
    End Property

    Public Property sngSize As Single Implements IMTAUFONT.sngSize
        Get
            Return moDal.sngSize
        End Get
        Set(ByVal Value As Single)
            moDal.sngSize = Value
        End Set
    End Property

    Public Property lColour As Integer Implements IMTAUFONT.lColour
        Get
            Return moDal.lColour
        End Get
        Set(ByVal Value As Integer)
            moDal.lColour = Value
        End Set
    End Property

    Public Property iStyle As Short Implements IMTAUFONT.iStyle
        Get
            Return moDal.iStyle
        End Get
        Set(ByVal Value As Short)
            moDal.iStyle = Value
        End Set
    End Property

   ''' <summary>
   ''' True only when the record length reported by the open file equals the length computed from
   ''' the record layout. This is a check that the file matches this class's field definitions.
   ''' </summary>
   Public Function RecordLengthIsValid() As Boolean Implements IMTAUFONT.RecordLengthIsValid
        Return moTb.Length = moDal.CalculateCurrentLengthOfTable
    End Function

    Public Function GetLastError() As Integer Implements IMTAUFONT.GetLastError
        Return moTb.GetLastError
    End Function

    ''' <summary>
    ''' The copy gets its own new table object from the constructor and only the raw record buffer
    ''' is copied across. It is not opened, so it carries field values but not the file position.
    ''' </summary>
    Public Function Clone() As IMTAUFONT Implements IMTAUFONT.Clone
        Dim loTb As New DalleNex.MTAUFONT
        loTb.moDal.moBuf.Copy(moDal.moBuf)
        Return loTb
    End Function

    ''' <summary>
    ''' Computed from the current record contents, so two records with identical fields give the
    ''' same value.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAUFONT.CRC
        Return moDal.CalculateCRC
    End Function

    Public ReadOnly Property TableName() As String Implements IMTAUFONT.TableName
        Get
            Return moTb.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTAUFONT.Count
        Get
            Return moTb.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTAUFONT.Length
        Get
            Return moTb.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTAUFONT.ReIndex
        Return moTb.ReIndex
    End Function

    ''' <summary>
    ''' Only DataPath is required. The defaults are an empty FileName, normal open mode and no
    ''' transaction ID, all passed unchanged to moTb.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAUFONT.Open
        Return moTb.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTAUFONT.Close
        Return moTb.Close
    End Function

    ''' <summary>
    ''' Passes the five key parts in key order (user, program, report number, type, element) to
    ''' moTb.Search. It is identical to SearchByUserProgRepNoTypeElement.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sUser As String, ByVal sProg As String, ByVal iRepNo As Short, ByVal sType As String, ByVal iElement As Short) Implements IMTAUFONT.SearchByKey0
        Call moTb.Search(sUser, sProg, iRepNo, sType, iElement)
    End Sub

    Public Sub SearchByUserProgRepNoTypeElement(ByVal sUser As String, ByVal sProg As String, ByVal iRepNo As Short, ByVal sType As String, ByVal iElement As Short) Implements IMTAUFONT.SearchByUserProgRepNoTypeElement
        Call moTb.Search(sUser, sProg, iRepNo, sType, iElement)
    End Sub

    ''' <summary>
    ''' Calls Search with no arguments, unlike the keyed overloads above.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAUFONT.PopulateKey0
        Call moTb.Search()
    End Sub

    ''' <summary>
    ''' Each Find method follows this pattern: run the navigation on moTb, then re-cast CurrentTable
    ''' into moDal so later property reads see the newly located record. The Boolean from moTb is
    ''' returned unchanged.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUFONT.FindLessOrEqual
        Dim e As Boolean = moTb.FindLessOrEqual(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAUFONT)
        Return e
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUFONT.FindLessThan
        Dim e As Boolean = moTb.FindLessThan(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAUFONT)
        Return e
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUFONT.FindLast
        Dim e As Boolean = moTb.FindLast(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAUFONT)
        Return e
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUFONT.FindPrevious
        Dim e As Boolean = moTb.FindPrevious(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAUFONT)
        Return e
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUFONT.FindExact
        Dim e As Boolean = moTb.FindExact(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAUFONT)
        Return e
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUFONT.FindNext
        Dim e As Boolean = moTb.FindNext(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAUFONT)
        Return e
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUFONT.FindFirst
        Dim e As Boolean = moTb.FindFirst(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAUFONT)
        Return e
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUFONT.FindNearest
        Dim e As Boolean = moTb.FindNearest(LockType)
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAUFONT)
        Return e
    End Function

    Public Function Update() As Boolean Implements IMTAUFONT.Update
        Return moTb.Update
    End Function

   ''' <summary>
   ''' Inserts this object's own current record by passing itself as the source table.
   ''' </summary>
   Public Function Insert() As Boolean Implements IMTAUFONT.Insert
        Return InsertFromSimilarTable(Me)
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As DalleNex.MTAUFONT) As Boolean Implements IMTAUFONT.InsertFromSimilarTable
        ' The source record is cloned rather than shared. For example,
        ' InsertFromSimilarTable(other) writes other's field values, and later edits to other do
        ' not change the data handed to moTb.
        moTb.Data = Table.moDal.Clone

        Dim e As Boolean = moTb.Insert
        ' Refreshed after the insert so the properties reflect whatever record moTb holds once the
        ' write has finished.
        moDal = DirectCast(moTb.CurrentTable, DalleNex.DAL.Table.MTAUFONT)
        Return e
    End Function

    ''' <summary>
    ''' Result comes straight from moTb.Zap. Nothing in this class changes moDal here, so it still
    ''' points to the same view afterwards.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAUFONT.Zap
        Return moTb.Zap
    End Function
    
End Class
