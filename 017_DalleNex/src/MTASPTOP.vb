' Wraps a DTASPTOP table behind IMTASPTOP, with five field properties that read and write the
' record object mCore while table operations go to DataTable1_Renamed. mCore is reassigned from
' the table's BaseRecord in the constructor, after each Find call and after
' InsertFromSimilarTable. Key 0 takes the String sSlsPCode, and the other four keys are each a
' single Decimal amount, so most lookups here are by money value rather than by code.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Public Class MTASPTOP
Implements IMTASPTOP

    Private DataTable1_Renamed As DTASPTOP
    ''' <summary>
    ''' Friend so that Clone and InsertFromSimilarTable can reach another MTASPTOP's record object
    ''' directly.
    ''' </summary>
    Friend mCore As TASPTOP

    ''' <summary>
    ''' The table is built first because mCore is taken from its BaseRecord. An exception in either
    ''' step goes back to the caller.
    ''' </summary>
    Sub New()
        MyBase.New()
        Try
            DataTable1_Renamed = New DTASPTOP

            mCore = DataTable1_Renamed.BaseRecord

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub



#Region "Fields"

    ''' <summary>
    ''' Each property in this region copies a value to or from the field of the same name on mCore,
    ''' with no validation or range check.
    ''' </summary>
    Public Property sSlsPCode() As String Implements IMTASPTOP.sSlsPCode
        Get
            Return mCore.sSlsPCode
        End Get
        Set(ByVal Value As String)
            mCore.sSlsPCode = Value
        End Set
    End Property



    ''' <summary>
    ''' MarshalAs Currency makes COM callers exchange this Decimal as an 8-byte integer scaled by
    ''' 10000, which limits it to four decimal places. The other three Decimal properties are
    ''' declared the same way.
    ''' </summary>
    Public Property cYTDSales() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASPTOP.cYTDSales
        Get
            Return mCore.cYTDSales
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cYTDSales = Value
        End Set
    End Property


    Public Property cYTDMargin() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASPTOP.cYTDMargin
        Get
            Return mCore.cYTDMargin
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cYTDMargin = Value
        End Set
    End Property


    Public Property cLifetimeSales() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASPTOP.cLifetimeSales
        Get
            Return mCore.cLifetimeSales
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cLifetimeSales = Value
        End Set
    End Property


    Public Property cLifetimeMargin() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTASPTOP.cLifetimeMargin
        Get
            Return mCore.cLifetimeMargin
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            mCore.cLifetimeMargin = Value
        End Set
    End Property


    Public Property sUnused() As String Implements IMTASPTOP.sUnused
        Get
            Return mCore.sUnused
        End Get
        Set(ByVal Value As String)
            mCore.sUnused = Value
        End Set
    End Property

#End Region



#Region "Methods And Functions"

    Public Function RecordLengthIsValid() As Boolean Implements IMTASPTOP.RecordLengthIsValid
        ' True only when the table's Length equals the record's Length. For example, 200 against
        ' 208 gives False.
        RecordLengthIsValid = DataTable1_Renamed.Length = mCore.Length
    End Function

    Public Function GetLastError() As Integer Implements IMTASPTOP.GetLastError
        GetLastError = DataTable1_Renamed.GetLastError()
    End Function

    ''' <summary>
    ''' The copy gets its own DTASPTOP from the constructor, which Clone never opens. Only the
    ''' record buffer is passed across, through Moveto.
    ''' </summary>
    Function Clone() As IMTASPTOP Implements IMTASPTOP.Clone
        Dim lTable As New MTASPTOP
        lTable.mCore.Buffer.Moveto(mCore.Buffer)
        Return lTable
    End Function


    Public Function CRC() As Integer Implements IMTASPTOP.CRC
        ' Computed from mCore by BuildCRC, not from anything on DataTable1_Renamed.
        CRC = mCore.BuildCRC()
    End Function

#End Region


#Region "DataTable Methods"

#Region "Properties"
    ReadOnly Property TableName() As String Implements IMTASPTOP.TableName
        Get
            Return DataTable1_Renamed.TableName
        End Get
    End Property

    ReadOnly Property Count() As Integer Implements IMTASPTOP.Count
        Get
            Return DataTable1_Renamed.Count
        End Get
    End Property

    ReadOnly Property Length() As Integer Implements IMTASPTOP.Length
        Get
            Return DataTable1_Renamed.Length
        End Get
    End Property
#End Region


#Region "Reindex"
    Public Function ReIndex() As Boolean Implements IMTASPTOP.ReIndex
        ReIndex = DataTable1_Renamed.ReIndex()
    End Function
#End Region

#Region "Open/Close"
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTASPTOP.Open
        ' All four arguments reach the table unchanged, with btrOpen.Normal and eTrxIDs.eTrxNone
        ' as the defaults for the last two.
        Open = DataTable1_Renamed.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTASPTOP.Close
        Close = DataTable1_Renamed.Close
    End Function
#End Region

#Region "Search Functions By Current Index..."

    '------------------------------- SEARCHBYKEY0 -------------------------------------

    Public Sub SearchByKey0(ByVal sSlsPCode As String) Implements IMTASPTOP.SearchByKey0
        ' Search methods pass key values to the table and do not reassign mCore. The named methods
        ' call the same table method as their numbered twins.
        DataTable1_Renamed.SearchByKey0(sSlsPCode)
    End Sub

    Public Sub SearchBySlsPCode(ByVal sSlsPCode As String) Implements IMTASPTOP.SearchBySlsPCode
        DataTable1_Renamed.SearchByKey0(sSlsPCode)
    End Sub

    Public Sub PopulateKey0() Implements IMTASPTOP.PopulateKey0
        DataTable1_Renamed.SearchByKey0()
    End Sub

    '------------------------------- SEARCHBYKEY1 -------------------------------------

    Public Sub SearchByKey1(ByVal cYTDSales As Decimal) Implements IMTASPTOP.SearchByKey1
        ' These Decimal key parameters carry no MarshalAs attribute, unlike the matching
        ' properties, so COM callers exchange them under the default Decimal marshalling rather
        ' than as Currency.
        DataTable1_Renamed.SearchByKey1(cYTDSales)
    End Sub

    Public Sub SearchByYTDSales(ByVal cYTDSales As Decimal) Implements IMTASPTOP.SearchByYTDSales
        DataTable1_Renamed.SearchByKey1(cYTDSales)
    End Sub

    Public Sub PopulateKey1() Implements IMTASPTOP.PopulateKey1
        ' Calls the table's no-argument overload, so the key values are decided inside the table.
        DataTable1_Renamed.SearchByKey1()
    End Sub

    '------------------------------- SEARCHBYKEY2 -------------------------------------

    Public Sub SearchByKey2(ByVal cYTDMargin As Decimal) Implements IMTASPTOP.SearchByKey2
        DataTable1_Renamed.SearchByKey2(cYTDMargin)
    End Sub

    Public Sub SearchByYTDMargin(ByVal cYTDMargin As Decimal) Implements IMTASPTOP.SearchByYTDMargin
        DataTable1_Renamed.SearchByKey2(cYTDMargin)
    End Sub

    Public Sub PopulateKey2() Implements IMTASPTOP.PopulateKey2
        DataTable1_Renamed.SearchByKey2()
    End Sub

    '------------------------------- SEARCHBYKEY3 -------------------------------------

    Public Sub SearchByKey3(ByVal cLifetimeSales As Decimal) Implements IMTASPTOP.SearchByKey3
        DataTable1_Renamed.SearchByKey3(cLifetimeSales)
    End Sub

    Public Sub SearchByLifetimeSales(ByVal cLifetimeSales As Decimal) Implements IMTASPTOP.SearchByLifetimeSales
        DataTable1_Renamed.SearchByKey3(cLifetimeSales)
    End Sub

    Public Sub PopulateKey3() Implements IMTASPTOP.PopulateKey3
        DataTable1_Renamed.SearchByKey3()
    End Sub

    '------------------------------- SEARCHBYKEY4 -------------------------------------

    Public Sub SearchByKey4(ByVal cLifetimeMargin As Decimal) Implements IMTASPTOP.SearchByKey4
        DataTable1_Renamed.SearchByKey4(cLifetimeMargin)
    End Sub

    Public Sub SearchByLifetimeMargin(ByVal cLifetimeMargin As Decimal) Implements IMTASPTOP.SearchByLifetimeMargin
        DataTable1_Renamed.SearchByKey4(cLifetimeMargin)
    End Sub

    Public Sub PopulateKey4() Implements IMTASPTOP.PopulateKey4
        DataTable1_Renamed.SearchByKey4()
    End Sub

#End Region


#Region "Find Functions..."

    ''' <summary>
    ''' Each Find returns the table's Boolean and then reassigns mCore even when that result is
    ''' False.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASPTOP.FindLessOrEqual
        FindLessOrEqual = DataTable1_Renamed.FindLessOrEqual(LockType)
        mCore = DataTable1_Renamed.BaseRecord
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASPTOP.FindLessThan
        FindLessThan = DataTable1_Renamed.FindLessThan(LockType)
        mCore = DataTable1_Renamed.BaseRecord
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASPTOP.FindLast
        FindLast = DataTable1_Renamed.FindLast(LockType)
        mCore = DataTable1_Renamed.BaseRecord
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASPTOP.FindPrevious
        FindPrevious = DataTable1_Renamed.FindPrevious(LockType)
        mCore = DataTable1_Renamed.BaseRecord
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASPTOP.FindExact
        FindExact = DataTable1_Renamed.FindExact(LockType)
        mCore = DataTable1_Renamed.BaseRecord
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASPTOP.FindNext
        FindNext = DataTable1_Renamed.FindNext(LockType)
        mCore = DataTable1_Renamed.BaseRecord
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASPTOP.FindFirst
        FindFirst = DataTable1_Renamed.FindFirst(LockType)
        mCore = DataTable1_Renamed.BaseRecord
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASPTOP.FindNearest
        FindNearest = DataTable1_Renamed.FindNearest(LockType)
        mCore = DataTable1_Renamed.BaseRecord
    End Function
#End Region

#Region "Data Manipulation Methods"
    Public Function Update() As Boolean Implements IMTASPTOP.Update
        ' No record is handed over, and mCore is not re-read afterwards.
        Update = DataTable1_Renamed.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTASPTOP.Insert
        Return Me.InsertFromSimilarTable(Me)
    End Function

    Function InsertFromSimilarTable(ByVal Table As MTASPTOP) As Boolean Implements IMTASPTOP.InsertFromSimilarTable
        ' The table receives the source's mCore.Clone before Insert, because Insert takes no
        ' record argument. mCore is then re-read from the table, and a Nothing argument fails at
        ' Table.mCore.
        DataTable1_Renamed.BaseRecord = Table.mCore.Clone
        InsertFromSimilarTable = DataTable1_Renamed.Insert()
        mCore = DataTable1_Renamed.BaseRecord
    End Function

    Public Function Zap() As Boolean Implements IMTASPTOP.Zap
        ' Forwards to the table without touching mCore.
        Zap = DataTable1_Renamed.Zap()
    End Function
#End Region

#End Region

End Class
