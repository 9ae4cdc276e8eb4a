' Exposes one account-period category record through the IMTAPCAT interface. Field properties read
' and write a record object (moDAO), and table operations go to a table object (moParent). The
' constructor creates the table object and takes its record object from it, so the two stay paired
' for the life of the wrapper. Search methods only pass key values on. The Find methods run a
' lookup and then re-fetch moDAO, and an insert hands over a cloned record before inserting and
' re-fetching. Per-period figures are indexed by a year and a period value, while year-to-date
' figures are single values.
Imports System.Runtime.InteropServices

Public Class MTAPCAT
    Implements IMTAPCAT

    ''' <summary>
    ''' Table object behind every open, search, positioning, write and table-level query in this
    ''' class; the record object is always obtained from it.
    ''' </summary>
    Private moParent As cDBMTAccountPeriodCategory
    ''' <summary>
    ''' Record object whose fields back each data property. It is Friend, so code in the assembly,
    ''' including Clone and InsertFromSimilarTable acting on another instance, can reach it. It is
    ''' reassigned after every Find and after an insert, so after those calls it is whatever the
    ''' table object last handed back.
    ''' </summary>
    Friend moDAO As cDAOMTAccountPeriodCategory_220


    ''' <summary>
    ''' The table object must exist before the record object can be requested from it. An exception
    ''' from either step is rethrown to the caller, and no instance is produced.
    ''' </summary>
    Public Sub New()
        Try
            moParent = New cDBMTAccountPeriodCategory
            moDAO = moParent.RetrieveDAOObject()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' String fields pass straight to the record object, with no trimming, padding or length check
    ''' in this wrapper.
    ''' </summary>
    Public Property sParent() As String Implements IMTAPCAT.sParent
        Get
            sParent = moDAO.sParent
        End Get
        Set(ByVal Value As String)
            moDAO.sParent = Value
        End Set
    End Property

    Public Property sCategory() As String Implements IMTAPCAT.sCategory
        Get
            sCategory = moDAO.sCategory
        End Get
        Set(ByVal Value As String)
            moDAO.sCategory = Value
        End Set
    End Property

    Public Property sDescription() As String Implements IMTAPCAT.sDescription
        Get
            sDescription = moDAO.sDescription
        End Get
        Set(ByVal Value As String)
            moDAO.sDescription = Value
        End Set
    End Property

    ''' <summary>
    ''' Per-period quantities take a year and a period enum and pass both unchanged to the record
    ''' object's indexed property. Any range handling for those arguments therefore belongs to the
    ''' record object, not to this wrapper.
    ''' </summary>
    Public Property sngQtyIn(ByVal Year As DalleNex.elvaLixYear, ByVal Period As DalleNex.elvaLixPeriod) As Single Implements DalleNex.IMTAPCAT.sngQtyIn
        Get
            sngQtyIn = moDAO.sngQtyIn(Year, Period)
        End Get
        Set(ByVal Value As Single)
            moDAO.sngQtyIn(Year, Period) = Value
        End Set
    End Property

    Public Property sngQtyOut(ByVal Year As DalleNex.elvaLixYear, ByVal Period As DalleNex.elvaLixPeriod) As Single Implements DalleNex.IMTAPCAT.sngQtyOut
        Get
            sngQtyOut = moDAO.sngQtyOut(Year, Period)
        End Get
        Set(ByVal Value As Single)
            moDAO.sngQtyOut(Year, Period) = Value
        End Set
    End Property

    Public Property sngQtySold(ByVal Year As DalleNex.elvaLixYear, ByVal Period As DalleNex.elvaLixPeriod) As Single Implements DalleNex.IMTAPCAT.sngQtySold
        Get
            sngQtySold = moDAO.sngQtySold(Year, Period)
        End Get
        Set(ByVal Value As Single)
            moDAO.sngQtySold(Year, Period) = Value
        End Set
    End Property

    ''' <summary>
    ''' MarshalAs Currency on both the return value and the setter's Value makes COM callers
    ''' exchange an OLE CURRENCY, a 64-bit integer scaled by 10,000. Only four decimal places cross
    ''' that boundary, so a value such as 12.34567 cannot be carried exactly.
    ''' </summary>
    Public Property cSales(ByVal Year As DalleNex.elvaLixYear, ByVal Period As DalleNex.elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements DalleNex.IMTAPCAT.cSales
        Get
            cSales = moDAO.cSales(Year, Period)
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            moDAO.cSales(Year, Period) = Value
        End Set
    End Property

    Public Property cCost(ByVal Year As DalleNex.elvaLixYear, ByVal Period As DalleNex.elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements DalleNex.IMTAPCAT.cCost
        Get
            cCost = moDAO.cCost(Year, Period)
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            moDAO.cCost(Year, Period) = Value
        End Set
    End Property

    Public Property cPurch(ByVal Year As DalleNex.elvaLixYear, ByVal Period As DalleNex.elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements DalleNex.IMTAPCAT.cPurch
        Get
            cPurch = moDAO.cPurch(Year, Period)
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            moDAO.cPurch(Year, Period) = Value
        End Set
    End Property

    Public Property cValIn(ByVal Year As DalleNex.elvaLixYear, ByVal Period As DalleNex.elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements DalleNex.IMTAPCAT.cValIn
        Get
            cValIn = moDAO.cValIn(Year, Period)
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            moDAO.cValIn(Year, Period) = Value
        End Set
    End Property

    Public Property cValOut(ByVal Year As DalleNex.elvaLixYear, ByVal Period As DalleNex.elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements DalleNex.IMTAPCAT.cValOut
        Get
            cValOut = moDAO.cValOut(Year, Period)
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            moDAO.cValOut(Year, Period) = Value
        End Set
    End Property

    ''' <summary>
    ''' Year-to-date figures are single fields with no year or period index. This wrapper reads and
    ''' writes them directly and never sums the per-period entries to produce them.
    ''' </summary>
    Public Property sngYTDQtyIn() As Single Implements IMTAPCAT.sngYTDQtyIn
        Get
            sngYTDQtyIn = moDAO.sngYTDQtyIn
        End Get
        Set(ByVal Value As Single)
            moDAO.sngYTDQtyIn = Value
        End Set
    End Property

    Public Property sngYTDQtyOut() As Single Implements IMTAPCAT.sngYTDQtyOut
        Get
            sngYTDQtyOut = moDAO.sngYTDQtyOut
        End Get
        Set(ByVal Value As Single)
            moDAO.sngYTDQtyOut = Value
        End Set
    End Property

    Public Property sngYTDQtySold() As Single Implements IMTAPCAT.sngYTDQtySold
        Get
            sngYTDQtySold = moDAO.sngYTDQtySold
        End Get
        Set(ByVal Value As Single)
            moDAO.sngYTDQtySold = Value
        End Set
    End Property

    ''' <summary>
    ''' Same CURRENCY marshalling in both directions as the per-period money fields.
    ''' </summary>
    Public Property cYTDSales() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPCAT.cYTDSales
        Get
            cYTDSales = moDAO.cYTDSales
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            moDAO.cYTDSales = Value
        End Set
    End Property

    Public Property cYTDCost() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPCAT.cYTDCost
        Get
            cYTDCost = moDAO.cYTDCost
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            moDAO.cYTDCost = Value
        End Set
    End Property

    Public Property cYTDPurch() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPCAT.cYTDPurch
        Get
            cYTDPurch = moDAO.cYTDPurch
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            moDAO.cYTDPurch = Value
        End Set
    End Property

    Public Property cYTDValIn() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPCAT.cYTDValIn
        Get
            cYTDValIn = moDAO.cYTDValIn
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            moDAO.cYTDValIn = Value
        End Set
    End Property

    Public Property cYTDValOut() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPCAT.cYTDValOut
        Get
            cYTDValOut = moDAO.cYTDValOut
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            moDAO.cYTDValOut = Value
        End Set
    End Property

    Public Property lProducts() As Integer Implements IMTAPCAT.lProducts
        Get
            lProducts = moDAO.lProducts
        End Get
        Set(ByVal Value As Integer)
            moDAO.lProducts = Value
        End Set
    End Property

    ''' <summary>
    ''' True only when the table object's record length equals the record object's data length. For
    ''' example, 250 and 250 gives True, while 250 and 248 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPCAT.RecordLengthIsValid
        RecordLengthIsValid = (moParent.Length = moDAO.DataLength())
    End Function
    ''' <summary>
    ''' The Boolean results of Open, Find, Update and the rest carry no detail, so after a False the
    ''' caller reads the table object's error code here.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTAPCAT.GetLastError
        GetLastError = moParent.GetLastError
    End Function
    ''' <summary>
    ''' Creates a fresh wrapper, which builds its own table and record objects, then copies this
    ''' record's oOwner into the new record's oOwner with CopyFrom. DirectCast is needed because the
    ''' result variable is typed as the interface, which does not expose moDAO.
    ''' </summary>
    Public Function Clone() As IMTAPCAT Implements IMTAPCAT.Clone
        Clone = New MTAPCAT
        DirectCast(Clone, MTAPCAT).moDAO.oOwner.CopyFrom(moDAO.oOwner)
    End Function
    ''' <summary>
    ''' The checksum comes from the record object, so it reflects whichever record moDAO holds at
    ''' call time, for example the one brought in by the last Find.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAPCAT.CRC
        CRC = moDAO.CRC()
    End Function

    ''' <summary>
    ''' TableName, Count and Length are table-level values taken from the table object, not from the
    ''' current record.
    ''' </summary>
    Public ReadOnly Property TableName() As String Implements DalleNex.IMTAPCAT.TableName
        Get
            TableName = moParent.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements DalleNex.IMTAPCAT.Count
        Get
            Count = moParent.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements DalleNex.IMTAPCAT.Length
        Get
            Length = moParent.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements DalleNex.IMTAPCAT.ReIndex
        ReIndex = moParent.ReIndex()
    End Function

    ''' <summary>
    ''' The optional arguments are passed through unchanged. When a caller omits them, the table
    ''' object receives btrOpen.Normal and eTrxIDs.eTrxNone.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements DalleNex.IMTAPCAT.Open
        Open = moParent.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements DalleNex.IMTAPCAT.Close
        Close = moParent.Close
    End Function

    ''' <summary>
    ''' Only forwards the key value. moDAO is not re-fetched here, so the properties keep showing
    ''' the previous record until a Find method runs.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sCategory As String) Implements DalleNex.IMTAPCAT.SearchByKey0
        moParent.SearchByKey0(sCategory)
    End Sub

    ''' <summary>
    ''' Alias of SearchByKey0 under a descriptive name; both reach the same table method.
    ''' </summary>
    Public Sub SearchByCategory(ByVal sCategory As String) Implements DalleNex.IMTAPCAT.SearchByCategory
        moParent.SearchByKey0(sCategory)
    End Sub

    Public Sub PopulateKey0() Implements DalleNex.IMTAPCAT.PopulateKey0
        moParent.PopulateKey0()
    End Sub

    ''' <summary>
    ''' Two-part key passed in this order: parent value first, then category.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sParent As String, ByVal sCategory As String) Implements DalleNex.IMTAPCAT.SearchByKey1
        moParent.SearchByKey1(sParent, sCategory)
    End Sub

    ''' <summary>
    ''' Alias of SearchByKey1, forwarding the same two values in the same order.
    ''' </summary>
    Public Sub SearchByParentCategory(ByVal sParent As String, ByVal sCategory As String) Implements DalleNex.IMTAPCAT.SearchByParentCategory
        moParent.SearchByKey1(sParent, sCategory)
    End Sub

    Public Sub PopulateKey1() Implements DalleNex.IMTAPCAT.PopulateKey1
        moParent.PopulateKey1()
    End Sub

    ''' <summary>
    ''' Each Find runs the table lookup first and then re-fetches moDAO, so the properties read the
    ''' record the table object now holds. The re-fetch also happens when the lookup returns False;
    ''' moDAO is then whatever the table object returns at that point. The LockType default of
    ''' btrLock.None is passed through.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCAT.FindLessOrEqual
        FindLessOrEqual = moParent.FindLessOrEqual(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCAT.FindLessThan
        FindLessThan = moParent.FindLessThan(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindLast(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCAT.FindLast
        FindLast = moParent.FindLast(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCAT.FindPrevious
        FindPrevious = moParent.FindPrevious(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindExact(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCAT.FindExact
        FindExact = moParent.FindExact(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindNext(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCAT.FindNext
        FindNext = moParent.FindNext(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCAT.FindFirst
        FindFirst = moParent.FindFirst(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    Public Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements DalleNex.IMTAPCAT.FindNearest
        FindNearest = moParent.FindNearest(LockType)
        moDAO = moParent.RetrieveDAOObject()
    End Function

    ''' <summary>
    ''' Unlike Find and Insert, Update does not re-fetch moDAO, so the wrapper keeps reading the
    ''' same record object it was editing.
    ''' </summary>
    Public Function Update() As Boolean Implements DalleNex.IMTAPCAT.Update
        Update = moParent.Update()
    End Function

    ''' <summary>
    ''' Inserts this object's own current field values by passing itself as the source.
    ''' </summary>
    Public Function Insert() As Boolean Implements DalleNex.IMTAPCAT.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' Gives the table object the result of Clone on the source's record object, using the
    ''' RetrieveDAOObject overload that takes an argument. It then inserts and re-fetches moDAO.
    ''' When Table is another instance, this wrapper afterwards reads what its table object holds
    ''' rather than its earlier record object.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAPCAT) As Boolean Implements IMTAPCAT.InsertFromSimilarTable
        moParent.RetrieveDAOObject(Table.moDAO.Clone())
        InsertFromSimilarTable = moParent.Insert()
        moDAO = moParent.RetrieveDAOObject()
    End Function

    ''' <summary>
    ''' Forwarded as is. moDAO is not re-fetched afterwards, so property values stay as they were in
    ''' memory.
    ''' </summary>
    Public Function Zap() As Boolean Implements DalleNex.IMTAPCAT.Zap
        Zap = moParent.Zap()
    End Function

End Class
