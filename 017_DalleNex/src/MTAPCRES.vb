' Presents one cost-center resource record through IMTAPCRES. Its fields are an ID, a code, a
' name, a unit of measure, a rate, resource type and cost code IDs, notes, per-period amounts and
' quantities, and an sUnused string. All of them live in a record object (moDAO) obtained from a
' table object (moParent). Properties only touch moDAO, and table work goes to moParent. Four keys
' can be searched: the ID, the code, the resource type ID with the code, and the cost code ID.
' Only the Find methods and inserts re-fetch moDAO, so a search followed by a Find is what brings
' a located record into the properties.
Imports System.Runtime.InteropServices

Public Class MTAPCRES
    Implements IMTAPCRES

    ''' <summary>
    ''' Table object through which all opening, searching, positioning and writing pass. It supplies
    ''' the record object.
    ''' </summary>
    Private moParent As cDBMTAccountPeriodCostCenterResource
    ''' <summary>
    ''' Friend record object, reachable on other instances by Clone and InsertFromSimilarTable. It
    ''' is replaced after each Find and after an insert.
    ''' </summary>
    Friend moDAO As cDAOMTAccountPeriodCostCenterResource_226


    ''' <summary>
    ''' The table object is built first because moDAO is requested from it. Exceptions from either
    ''' step are rethrown to the caller.
    ''' </summary>
    Public Sub New()
        Try
            moParent = New cDBMTAccountPeriodCostCenterResource
            moDAO = moParent.RetrieveDAOObject()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Property lUniqueID() As Integer Implements DalleNex.IMTAPCRES.lUniqueID
        Get
            lUniqueID = moDAO.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            moDAO.lUniqueID = Value
        End Set
    End Property

    ''' <summary>
    ''' String fields such as the code, name, unit of measure and notes are forwarded with no
    ''' trimming or length check in this wrapper.
    ''' </summary>
    Public Property sCode() As String Implements IMTAPCRES.sCode
        Get
            sCode = moDAO.sCode
        End Get
        Set(ByVal Value As String)
            moDAO.sCode = Value
        End Set
    End Property

    Public Property sName() As String Implements IMTAPCRES.sName
        Get
            sName = moDAO.sName
        End Get
        Set(ByVal Value As String)
            moDAO.sName = Value
        End Set
    End Property

    Public Property sUnitOfMeasure() As String Implements IMTAPCRES.sUnitOfMeasure
        Get
            sUnitOfMeasure = moDAO.sUnitOfMeasure
        End Get
        Set(ByVal Value As String)
            moDAO.sUnitOfMeasure = Value
        End Set
    End Property

    ''' <summary>
    ''' The rate is a single value, not indexed by period. Like the amounts, it is marshalled to COM
    ''' as a CURRENCY with four decimal places in both directions.
    ''' </summary>
    Public Property cRate() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPCRES.cRate
        Get
            cRate = moDAO.cRate
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            moDAO.cRate = Value
        End Set
    End Property

    Public Property lResourceTypeID() As Integer Implements IMTAPCRES.lResourceTypeID
        Get
            lResourceTypeID = moDAO.lResourceTypeID
        End Get
        Set(ByVal Value As Integer)
            moDAO.lResourceTypeID = Value
        End Set
    End Property

    Public Property lCostCodeID() As Integer Implements IMTAPCRES.lCostCodeID
        Get
            lCostCodeID = moDAO.lCostCodeID
        End Get
        Set(ByVal Value As Integer)
            moDAO.lCostCodeID = Value
        End Set
    End Property

    Public Property sNotes() As String Implements IMTAPCRES.sNotes
        Get
            sNotes = moDAO.sNotes
        End Get
        Set(ByVal Value As String)
            moDAO.sNotes = Value
        End Set
    End Property

    ''' <summary>
    ''' The amount is indexed by year and period and passed unchanged to the record object. This
    ''' wrapper does not derive it from sngQty or cRate.
    ''' </summary>
    Public Property cAmt(ByVal Year As DalleNex.elvaLixYear, ByVal Period As DalleNex.elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements DalleNex.IMTAPCRES.cAmt
        Get
            cAmt = moDAO.cAmt(Year, Period)
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            moDAO.cAmt(Year, Period) = Value
        End Set
    End Property

    ''' <summary>
    ''' The quantity is a separate indexed Single field. It is stored as given and is not recomputed
    ''' from the amount or the rate here.
    ''' </summary>
    Public Property sngQty(ByVal Year As DalleNex.elvaLixYear, ByVal Period As DalleNex.elvaLixPeriod) As Single Implements DalleNex.IMTAPCRES.sngQty
        Get
            sngQty = moDAO.sngQty(Year, Period)
        End Get
        Set(ByVal Value As Single)
            moDAO.sngQty(Year, Period) = Value
        End Set
    End Property

    Public Property sUnused() As String Implements IMTAPCRES.sUnused
        Get
            sUnused = moDAO.sUnused
        End Get
        Set(ByVal Value As String)
            moDAO.sUnused = Value
        End Set
    End Property

    ''' <summary>
    ''' True only when the table object's length equals the record object's data length. For
    ''' example, 300 against 300 gives True, and 300 against 296 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPCRES.RecordLengthIsValid
        RecordLengthIsValid = (moParent.Length = moDAO.DataLength())
    End Function
    Public Function GetLastError() As Integer Implements IMTAPCRES.GetLastError
        GetLastError = moParent.GetLastError
    End Function
    ''' <summary>
    ''' Creates an independent wrapper with its own table and record objects, then copies this
    ''' record's oOwner into the new one via CopyFrom. DirectCast exposes the Friend moDAO behind
    ''' the interface-typed result.
    ''' </summary>
    Public Function Clone() As IMTAPCRES Implements IMTAPCRES.Clone
        Clone = New MTAPCRES
        DirectCast(Clone, MTAPCRES).moDAO.oOwner.CopyFrom(moDAO.oOwner)
    End Function
    ''' <summary>
    ''' The checksum is taken from whichever record moDAO currently holds.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAPCRES.CRC
        CRC = moDAO.CRC()
    End Function

    Public ReadOnly Property TableName() As String Implements DalleNex.IMTAPCRES.TableName
        Get
            TableName = moParent.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements DalleNex.IMTAPCRES.Count
        Get
            Count = moParent.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements DalleNex.IMTAPCRES.Length
        Get
            Length = moParent.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements DalleNex.IMTAPCRES.ReIndex
        ReIndex = moParent.ReIndex()
    End Function

    ''' <summary>
    ''' When the caller omits the optional arguments, btrOpen.Normal and eTrxIDs.eTrxNone are what
    ''' reach the table object.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements DalleNex.IMTAPCRES.Open
        Open = moParent.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements DalleNex.IMTAPCRES.Close
        Close = moParent.Close
    End Function

    ''' <summary>
    ''' Forwards the ID only. moDAO is not re-fetched, so a Find must follow before the properties
    ''' show the match.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements DalleNex.IMTAPCRES.SearchByKey0
        moParent.SearchByKey0(lUniqueID)
    End Sub

    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements DalleNex.IMTAPCRES.SearchByUniqueID
        moParent.SearchByKey0(lUniqueID)
    End Sub

    Public Sub PopulateKey0() Implements DalleNex.IMTAPCRES.PopulateKey0
        moParent.PopulateKey0()
    End Sub

    ''' <summary>
    ''' Key 1 takes the code alone; SearchByCode reaches the same table method.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sCode As String) Implements DalleNex.IMTAPCRES.SearchByKey1
        moParent.SearchByKey1(sCode)
    End Sub

    Public Sub SearchByCode(ByVal sCode As String) Implements DalleNex.IMTAPCRES.SearchByCode
        moParent.SearchByKey1(sCode)
    End Sub

    Public Sub PopulateKey1() Implements DalleNex.IMTAPCRES.PopulateKey1
        moParent.PopulateKey1()
    End Sub

    ''' <summary>
    ''' Composite key passed in this order: resource type ID first, then code.
    ''' SearchByResourceTypeIDCode forwards identically.
    ''' </summary>
    Public Sub SearchByKey2(ByVal lResourceTypeID As Integer, ByVal sCode As String) Implements DalleNex.IMTAPCRES.SearchByKey2
        moParent.SearchByKey2(lResourceTypeID, sCode)
    End Sub

    Public Sub SearchByResourceTypeIDCode(ByVal lResourceTypeID As Integer, ByVal sCode As String) Implements DalleNex.IMTAPCRES.SearchByResourceTypeIDCode
        moParent.SearchByKey2(lResourceTypeID, sCode)
    End Sub

    Public Sub PopulateKey2() Implements DalleNex.IMTAPCRES.PopulateKey2
        moParent.PopulateKey2()
    End Sub

    ''' <summary>
    ''' Key 3 takes the cost code ID alone; SearchByCostCodeID is its alias.
    ''' </summary>
    Public Sub SearchByKey3(ByVal lCostCodeID As Integer) Implements DalleNex.IMTAPCRES.SearchByKey3
        moParent.SearchByKey3(lCostCodeID)
    End Sub

    Public Sub SearchByCostCodeID(ByVal lCostCodeID As Integer) Implements DalleNex.IMTAPCRES.SearchByCostCodeID
        moParent.SearchByKey3(lCostCodeID)
    End Sub

    Public Sub PopulateKey3() Implements DalleNex.IMTAPCRES.PopulateKey3
        moParent.PopulateKey3()
    End Sub

    ''' <summary>
    ''' Each Find records the table's result, then re-fetches moDAO. The re-fetch happens whether
    ''' the result is True or False.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCRES.FindLessOrEqual
        FindLessOrEqual = moParent.FindLessOrEqual(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCRES.FindLessThan
        FindLessThan = moParent.FindLessThan(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindLast(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCRES.FindLast
        FindLast = moParent.FindLast(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCRES.FindPrevious
        FindPrevious = moParent.FindPrevious(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindExact(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCRES.FindExact
        FindExact = moParent.FindExact(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindNext(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCRES.FindNext
        FindNext = moParent.FindNext(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCRES.FindFirst
        FindFirst = moParent.FindFirst(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCRES.FindNearest
        FindNearest = moParent.FindNearest(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    ''' <summary>
    ''' Update leaves moDAO in place, so the wrapper keeps reading the record object it edited.
    ''' </summary>
    Public Function Update() As Boolean Implements DalleNex.IMTAPCRES.Update
        Update = moParent.Update()
    End Function

    ''' <summary>
    ''' Inserts this object's own current values by passing itself as the source.
    ''' </summary>
    Public Function Insert() As Boolean Implements DalleNex.IMTAPCRES.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' Hands the table object a clone of the source's record object, inserts, and then re-fetches
    ''' moDAO. When Table is another instance, this wrapper afterwards reads from its own table
    ''' object's current record.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAPCRES) As Boolean Implements IMTAPCRES.InsertFromSimilarTable
        moParent.RetrieveDAOObject(Table.moDAO.Clone())
        InsertFromSimilarTable = moParent.Insert()
        moDAO = moParent.RetrieveDAOObject()
    End Function

    ''' <summary>
    ''' Forwarded as is; moDAO is not re-fetched afterwards.
    ''' </summary>
    Public Function Zap() As Boolean Implements DalleNex.IMTAPCRES.Zap
        Zap = moParent.Zap()
    End Function

End Class
