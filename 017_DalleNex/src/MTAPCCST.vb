' Presents one cost-center subtotal record through IMTAPCSST-style access on IMTAPCCST. Its fields
' are an ID, a code, a description, a cost type ID, per-period amounts and an sUnused string, all
' kept in a record object (moDAO) fetched from a table object (moParent). Properties read and
' write moDAO, and table work goes to moParent. Three keys can be searched: the ID, the code, and
' the cost type ID together with the code. Only the Find methods and inserts re-fetch moDAO, so a
' search must be followed by a Find before a located record shows in the properties.
Imports System.Runtime.InteropServices

Public Class MTAPCCST
    Implements IMTAPCCST

    ''' <summary>
    ''' Table object that all opening, searching, positioning and writing goes through. It is also
    ''' the source of moDAO.
    ''' </summary>
    Private moParent As cDBMTAccountPeriodCostCenterSubTotal
    ''' <summary>
    ''' Record object backing each field property. It is Friend so Clone and InsertFromSimilarTable
    ''' can reach it on another instance, and it is replaced after every Find and insert.
    ''' </summary>
    Friend moDAO As cDAOMTAccountPeriodCostCenterSubTotal_224


    ''' <summary>
    ''' The record object can only be fetched once the table object exists. Failures in either step
    ''' are rethrown to the caller.
    ''' </summary>
    Public Sub New()
        Try
            moParent = New cDBMTAccountPeriodCostCenterSubTotal
            moDAO = moParent.RetrieveDAOObject()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Property lUniqueID() As Integer Implements DalleNex.IMTAPCCST.lUniqueID
        Get
            lUniqueID = moDAO.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            moDAO.lUniqueID = Value
        End Set
    End Property

    Public Property sCode() As String Implements IMTAPCCST.sCode
        Get
            sCode = moDAO.sCode
        End Get
        Set(ByVal Value As String)
            moDAO.sCode = Value
        End Set
    End Property

    Public Property sDescription() As String Implements IMTAPCCST.sDescription
        Get
            sDescription = moDAO.sDescription
        End Get
        Set(ByVal Value As String)
            moDAO.sDescription = Value
        End Set
    End Property

    Public Property lCostTypeID() As Integer Implements IMTAPCCST.lCostTypeID
        Get
            lCostTypeID = moDAO.lCostTypeID
        End Get
        Set(ByVal Value As Integer)
            moDAO.lCostTypeID = Value
        End Set
    End Property

    ''' <summary>
    ''' Amount per year and period, passed unchanged to the record object's indexed property with no
    ''' range check here. CURRENCY marshalling limits COM callers to four decimal places in both
    ''' directions.
    ''' </summary>
    Public Property cAmt(ByVal Year As DalleNex.elvaLixYear, ByVal Period As DalleNex.elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements DalleNex.IMTAPCCST.cAmt
        Get
            cAmt = moDAO.cAmt(Year, Period)
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            moDAO.cAmt(Year, Period) = Value
        End Set
    End Property

    Public Property sUnused() As String Implements IMTAPCCST.sUnused
        Get
            sUnused = moDAO.sUnused
        End Get
        Set(ByVal Value As String)
            moDAO.sUnused = Value
        End Set
    End Property

    ''' <summary>
    ''' True only when the table length equals the record object's data length. For example, 180
    ''' against 180 is True, and 180 against 176 is False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPCCST.RecordLengthIsValid
        RecordLengthIsValid = (moParent.Length = moDAO.DataLength())
    End Function
    ''' <summary>
    ''' Read this after any False result, since the Boolean returns carry no error detail.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTAPCCST.GetLastError
        GetLastError = moParent.GetLastError
    End Function
    ''' <summary>
    ''' Builds a separate wrapper with its own table and record objects, then copies this record's
    ''' oOwner into it. DirectCast is required because the interface type does not expose moDAO.
    ''' </summary>
    Public Function Clone() As IMTAPCCST Implements IMTAPCCST.Clone
        Clone = New MTAPCCST
        DirectCast(Clone, MTAPCCST).moDAO.oOwner.CopyFrom(moDAO.oOwner)
    End Function
    ''' <summary>
    ''' Computed on whichever record moDAO holds at the moment of the call.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAPCCST.CRC
        CRC = moDAO.CRC()
    End Function

    Public ReadOnly Property TableName() As String Implements DalleNex.IMTAPCCST.TableName
        Get
            TableName = moParent.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements DalleNex.IMTAPCCST.Count
        Get
            Count = moParent.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements DalleNex.IMTAPCCST.Length
        Get
            Length = moParent.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements DalleNex.IMTAPCCST.ReIndex
        ReIndex = moParent.ReIndex()
    End Function

    ''' <summary>
    ''' Optional values, including btrOpen.Normal and eTrxIDs.eTrxNone when omitted, go to the table
    ''' object as given.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements DalleNex.IMTAPCCST.Open
        Open = moParent.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements DalleNex.IMTAPCCST.Close
        Close = moParent.Close
    End Function

    ''' <summary>
    ''' Search calls only forward key values and leave moDAO untouched. Follow them with a Find to
    ''' load the matching record.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements DalleNex.IMTAPCCST.SearchByKey0
        moParent.SearchByKey0(lUniqueID)
    End Sub

    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements DalleNex.IMTAPCCST.SearchByUniqueID
        moParent.SearchByKey0(lUniqueID)
    End Sub

    Public Sub PopulateKey0() Implements DalleNex.IMTAPCCST.PopulateKey0
        moParent.PopulateKey0()
    End Sub

    ''' <summary>
    ''' Key 1 takes the code alone; SearchByCode below reaches the same table method.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sCode As String) Implements DalleNex.IMTAPCCST.SearchByKey1
        moParent.SearchByKey1(sCode)
    End Sub

    Public Sub SearchByCode(ByVal sCode As String) Implements DalleNex.IMTAPCCST.SearchByCode
        moParent.SearchByKey1(sCode)
    End Sub

    Public Sub PopulateKey1() Implements DalleNex.IMTAPCCST.PopulateKey1
        moParent.PopulateKey1()
    End Sub

    ''' <summary>
    ''' Composite key passed in this order: cost type ID first, then code. SearchByCostTypeIDCode is
    ''' its alias.
    ''' </summary>
    Public Sub SearchByKey2(ByVal lCostTypeID As Integer, ByVal sCode As String) Implements DalleNex.IMTAPCCST.SearchByKey2
        moParent.SearchByKey2(lCostTypeID, sCode)
    End Sub

    Public Sub SearchByCostTypeIDCode(ByVal lCostTypeID As Integer, ByVal sCode As String) Implements DalleNex.IMTAPCCST.SearchByCostTypeIDCode
        moParent.SearchByKey2(lCostTypeID, sCode)
    End Sub

    Public Sub PopulateKey2() Implements DalleNex.IMTAPCCST.PopulateKey2
        moParent.PopulateKey2()
    End Sub

    ''' <summary>
    ''' Each Find stores the table's Boolean result and then re-fetches moDAO, which happens even on
    ''' a False result.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCCST.FindLessOrEqual
        FindLessOrEqual = moParent.FindLessOrEqual(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCCST.FindLessThan
        FindLessThan = moParent.FindLessThan(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindLast(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCCST.FindLast
        FindLast = moParent.FindLast(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCCST.FindPrevious
        FindPrevious = moParent.FindPrevious(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindExact(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCCST.FindExact
        FindExact = moParent.FindExact(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindNext(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCCST.FindNext
        FindNext = moParent.FindNext(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCCST.FindFirst
        FindFirst = moParent.FindFirst(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCCST.FindNearest
        FindNearest = moParent.FindNearest(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    ''' <summary>
    ''' No re-fetch of moDAO follows, so the wrapper keeps the record object it was editing.
    ''' </summary>
    Public Function Update() As Boolean Implements DalleNex.IMTAPCCST.Update
        Update = moParent.Update()
    End Function

    ''' <summary>
    ''' Inserts this object's current field values by using itself as the source.
    ''' </summary>
    Public Function Insert() As Boolean Implements DalleNex.IMTAPCCST.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' The table object receives the result of Clone on the source's record object, then inserts.
    ''' Re-fetching moDAO afterwards makes this wrapper read what the table object now holds.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAPCCST) As Boolean Implements IMTAPCCST.InsertFromSimilarTable
        moParent.RetrieveDAOObject(Table.moDAO.Clone())
        InsertFromSimilarTable = moParent.Insert()
        moDAO = moParent.RetrieveDAOObject()
    End Function

    ''' <summary>
    ''' Forwarded as is, without re-fetching moDAO.
    ''' </summary>
    Public Function Zap() As Boolean Implements DalleNex.IMTAPCCST.Zap
        Zap = moParent.Zap()
    End Function

End Class
