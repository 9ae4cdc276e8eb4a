''' <summary>
''' Wraps one cost-center category record behind IMTAPCCCT, with just two fields, a unique ID and a
''' description, both held in a record object (moDAO) taken from a table object (moParent). Field
''' access goes to moDAO, and opening, counting, searching and writing go to moParent. A single key
''' is searched by the integer ID. The Find methods and InsertFromSimilarTable re-fetch moDAO
''' afterwards, while searches, Update and Zap leave it alone, so the properties show a newly
''' located record only after a Find.
''' </summary>
Public Class MTAPCCCT
    Implements IMTAPCCCT

    ''' <summary>
    ''' Created in the constructor before moDAO, because the record object is requested from it.
    ''' </summary>
    Private moParent As cDBMTAccountPeriodCostCenterCategory
    ''' <summary>
    ''' Friend, so Clone and InsertFromSimilarTable can reach another instance's record object. It
    ''' is reassigned after each Find and after an insert.
    ''' </summary>
    Friend moDAO As cDAOMTAccountPeriodCostCenterCategory_222


    ''' <summary>
    ''' Any exception from creating the table object or fetching its record object is rethrown to
    ''' the caller.
    ''' </summary>
    Public Sub New()
        Try
            moParent = New cDBMTAccountPeriodCostCenterCategory
            moDAO = moParent.RetrieveDAOObject()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The setter only forwards to the record object; this wrapper neither searches nor writes to
    ''' the table here.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements DalleNex.IMTAPCCCT.lUniqueID
        Get
            lUniqueID = moDAO.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            moDAO.lUniqueID = Value
        End Set
    End Property

    Public Property sDescription() As String Implements IMTAPCCCT.sDescription
        Get
            sDescription = moDAO.sDescription
        End Get
        Set(ByVal Value As String)
            moDAO.sDescription = Value
        End Set
    End Property

    ''' <summary>
    ''' True only when both sizes match. For example, a table length of 64 with a data length of 64
    ''' gives True, and 64 with 60 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPCCCT.RecordLengthIsValid
        RecordLengthIsValid = (moParent.Length = moDAO.DataLength())
    End Function
    Public Function GetLastError() As Integer Implements IMTAPCCCT.GetLastError
        GetLastError = moParent.GetLastError
    End Function
    ''' <summary>
    ''' The new wrapper builds its own table and record objects, then takes this record's oOwner via
    ''' CopyFrom. DirectCast reaches the Friend field, because the result is typed as the interface.
    ''' </summary>
    Public Function Clone() As IMTAPCCCT Implements IMTAPCCCT.Clone
        Clone = New MTAPCCCT
        DirectCast(Clone, MTAPCCCT).moDAO.oOwner.CopyFrom(moDAO.oOwner)
    End Function
    Public Function CRC() As Integer Implements IMTAPCCCT.CRC
        CRC = moDAO.CRC()
    End Function

    Public ReadOnly Property TableName() As String Implements DalleNex.IMTAPCCCT.TableName
        Get
            TableName = moParent.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements DalleNex.IMTAPCCCT.Count
        Get
            Count = moParent.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements DalleNex.IMTAPCCCT.Length
        Get
            Length = moParent.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements DalleNex.IMTAPCCCT.ReIndex
        ReIndex = moParent.ReIndex()
    End Function

    ''' <summary>
    ''' The defaults btrOpen.Normal and eTrxIDs.eTrxNone reach the table object unchanged when the
    ''' caller omits them.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements DalleNex.IMTAPCCCT.Open
        Open = moParent.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements DalleNex.IMTAPCCCT.Close
        Close = moParent.Close
    End Function

    ''' <summary>
    ''' Forwards the integer ID only. A Find is still needed before the properties reflect any
    ''' match, since moDAO is not re-fetched here.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements DalleNex.IMTAPCCCT.SearchByKey0
        moParent.SearchByKey0(lUniqueID)
    End Sub

    ''' <summary>
    ''' Alias of SearchByKey0.
    ''' </summary>
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements DalleNex.IMTAPCCCT.SearchByUniqueID
        moParent.SearchByKey0(lUniqueID)
    End Sub

    Public Sub PopulateKey0() Implements DalleNex.IMTAPCCCT.PopulateKey0
        moParent.PopulateKey0()
    End Sub

    ''' <summary>
    ''' Each Find captures the table's result first and then re-fetches moDAO, even when that result
    ''' is False.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCCCT.FindLessOrEqual
        FindLessOrEqual = moParent.FindLessOrEqual(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCCCT.FindLessThan
        FindLessThan = moParent.FindLessThan(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindLast(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCCCT.FindLast
        FindLast = moParent.FindLast(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCCCT.FindPrevious
        FindPrevious = moParent.FindPrevious(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindExact(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCCCT.FindExact
        FindExact = moParent.FindExact(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindNext(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCCCT.FindNext
        FindNext = moParent.FindNext(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCCCT.FindFirst
        FindFirst = moParent.FindFirst(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCCCT.FindNearest
        FindNearest = moParent.FindNearest(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    ''' <summary>
    ''' moDAO is not re-fetched, so the wrapper keeps the record object it edited.
    ''' </summary>
    Public Function Update() As Boolean Implements DalleNex.IMTAPCCCT.Update
        Update = moParent.Update()
    End Function

    Public Function Insert() As Boolean Implements DalleNex.IMTAPCCCT.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' Hands the table object a clone of the source's record object, inserts, then re-fetches
    ''' moDAO. Insert uses this path with Me as the source.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAPCCCT) As Boolean Implements IMTAPCCCT.InsertFromSimilarTable
        moParent.RetrieveDAOObject(Table.moDAO.Clone())
        InsertFromSimilarTable = moParent.Insert()
        moDAO = moParent.RetrieveDAOObject()
    End Function

    ''' <summary>
    ''' Result comes straight from the table object. moDAO is left as it was.
    ''' </summary>
    Public Function Zap() As Boolean Implements DalleNex.IMTAPCCCT.Zap
        Zap = moParent.Zap()
    End Function

End Class
