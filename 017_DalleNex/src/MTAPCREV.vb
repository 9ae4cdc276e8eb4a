' Presents one cost-center revenue record through IMTAPCREV. Its fields are an ID, a code, a
' description and per-period amounts, held in a record object (moDAO) that comes from a table
' object (moParent). Property access touches only moDAO, while opening, searching, positioning and
' writing go to moParent. Two keys exist, the ID and the code. Only the Find methods and inserts
' refresh moDAO, so a search followed by a Find is needed before the properties show the located
' record.
Imports System.Runtime.InteropServices

Public Class MTAPCREV
    Implements IMTAPCREV

    ''' <summary>
    ''' Table object behind every table operation here; moDAO is obtained from it.
    ''' </summary>
    Private moParent As cDBMTAccountPeriodCostCenterRevenue
    ''' <summary>
    ''' Friend, so Clone and InsertFromSimilarTable can reach another instance's record object. It
    ''' is reassigned after each Find and after an insert.
    ''' </summary>
    Friend moDAO As cDAOMTAccountPeriodCostCenterRevenue_228


    ''' <summary>
    ''' moDAO can only be fetched once the table object exists. Exceptions from either step are
    ''' rethrown to the caller.
    ''' </summary>
    Public Sub New()
        Try
            moParent = New cDBMTAccountPeriodCostCenterRevenue
            moDAO = moParent.RetrieveDAOObject()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Property lUniqueID() As Integer Implements DalleNex.IMTAPCREV.lUniqueID
        Get
            lUniqueID = moDAO.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            moDAO.lUniqueID = Value
        End Set
    End Property

    Public Property sCode() As String Implements IMTAPCREV.sCode
        Get
            sCode = moDAO.sCode
        End Get
        Set(ByVal Value As String)
            moDAO.sCode = Value
        End Set
    End Property

    Public Property sDescription() As String Implements IMTAPCREV.sDescription
        Get
            sDescription = moDAO.sDescription
        End Get
        Set(ByVal Value As String)
            moDAO.sDescription = Value
        End Set
    End Property

    ''' <summary>
    ''' The amount is indexed by year and period, passed unchanged with no range check here, and
    ''' marshalled to COM as a four-decimal CURRENCY in both directions.
    ''' </summary>
    Public Property cAmt(ByVal Year As DalleNex.elvaLixYear, ByVal Period As DalleNex.elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements DalleNex.IMTAPCREV.cAmt
        Get
            cAmt = moDAO.cAmt(Year, Period)
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            moDAO.cAmt(Year, Period) = Value
        End Set
    End Property

    ''' <summary>
    ''' True only when the table and record sizes agree. For example, 120 and 120 gives True, and
    ''' 120 and 116 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPCREV.RecordLengthIsValid
        RecordLengthIsValid = (moParent.Length = moDAO.DataLength())
    End Function
    ''' <summary>
    ''' The Boolean results carry no detail, so read this after a False.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTAPCREV.GetLastError
        GetLastError = moParent.GetLastError
    End Function
    ''' <summary>
    ''' The new wrapper gets its own table and record objects, then this record's oOwner is copied
    ''' into it. DirectCast is needed to reach moDAO through the interface-typed result.
    ''' </summary>
    Public Function Clone() As IMTAPCREV Implements IMTAPCREV.Clone
        Clone = New MTAPCREV
        DirectCast(Clone, MTAPCREV).moDAO.oOwner.CopyFrom(moDAO.oOwner)
    End Function
    ''' <summary>
    ''' Computed on the record moDAO currently holds, such as the one loaded by the last Find.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAPCREV.CRC
        CRC = moDAO.CRC()
    End Function

    Public ReadOnly Property TableName() As String Implements DalleNex.IMTAPCREV.TableName
        Get
            TableName = moParent.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements DalleNex.IMTAPCREV.Count
        Get
            Count = moParent.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements DalleNex.IMTAPCREV.Length
        Get
            Length = moParent.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements DalleNex.IMTAPCREV.ReIndex
        ReIndex = moParent.ReIndex()
    End Function

    ''' <summary>
    ''' Optional values, including btrOpen.Normal and eTrxIDs.eTrxNone when omitted, are forwarded
    ''' as given.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements DalleNex.IMTAPCREV.Open
        Open = moParent.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements DalleNex.IMTAPCREV.Close
        Close = moParent.Close
    End Function

    ''' <summary>
    ''' Only passes the ID to the table object. The properties change only after a Find re-fetches
    ''' moDAO.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements DalleNex.IMTAPCREV.SearchByKey0
        moParent.SearchByKey0(lUniqueID)
    End Sub

    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements DalleNex.IMTAPCREV.SearchByUniqueID
        moParent.SearchByKey0(lUniqueID)
    End Sub

    Public Sub PopulateKey0() Implements DalleNex.IMTAPCREV.PopulateKey0
        moParent.PopulateKey0()
    End Sub

    ''' <summary>
    ''' Key 1 takes the code alone; SearchByCode below forwards identically.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sCode As String) Implements DalleNex.IMTAPCREV.SearchByKey1
        moParent.SearchByKey1(sCode)
    End Sub

    Public Sub SearchByCode(ByVal sCode As String) Implements DalleNex.IMTAPCREV.SearchByCode
        moParent.SearchByKey1(sCode)
    End Sub

    Public Sub PopulateKey1() Implements DalleNex.IMTAPCREV.PopulateKey1
        moParent.PopulateKey1()
    End Sub

    ''' <summary>
    ''' Each Find stores the table's result first, then re-fetches moDAO, even when that result is
    ''' False.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCREV.FindLessOrEqual
        FindLessOrEqual = moParent.FindLessOrEqual(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCREV.FindLessThan
        FindLessThan = moParent.FindLessThan(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindLast(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCREV.FindLast
        FindLast = moParent.FindLast(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCREV.FindPrevious
        FindPrevious = moParent.FindPrevious(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindExact(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCREV.FindExact
        FindExact = moParent.FindExact(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindNext(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCREV.FindNext
        FindNext = moParent.FindNext(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCREV.FindFirst
        FindFirst = moParent.FindFirst(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCREV.FindNearest
        FindNearest = moParent.FindNearest(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    ''' <summary>
    ''' moDAO is not re-fetched after an update.
    ''' </summary>
    Public Function Update() As Boolean Implements DalleNex.IMTAPCREV.Update
        Update = moParent.Update()
    End Function

    Public Function Insert() As Boolean Implements DalleNex.IMTAPCREV.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' Passes the table object a clone of the source's record object, inserts, then re-fetches
    ''' moDAO. Insert calls this with Me, so the record written is this object's current values.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAPCREV) As Boolean Implements IMTAPCREV.InsertFromSimilarTable
        moParent.RetrieveDAOObject(Table.moDAO.Clone())
        InsertFromSimilarTable = moParent.Insert()
        moDAO = moParent.RetrieveDAOObject()
    End Function

    ''' <summary>
    ''' Forwarded as is; the in-memory record object stays unchanged.
    ''' </summary>
    Public Function Zap() As Boolean Implements DalleNex.IMTAPCREV.Zap
        Zap = moParent.Zap()
    End Function

End Class
