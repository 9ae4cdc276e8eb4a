' Exposes a ten-field record, lNLAcct through sWho, as properties over mRecord and passes table
' operations through to mTable. The cAmt field is marshalled as CURRENCY. Three keys are offered:
' key 0 on lNLAcct, sNLDept and dBatchDate, key 1 on sIO, lNLAcct and sNLDept, and key 2 on sIO
' and sSource. Each key has a numbered Search method, a named twin making the same xh call, and a
' Populate method. Every Find and InsertFromSimilarTable call reassigns mRecord from mTable.bfe()
' afterwards, so property values follow the object the table last handed back.
Imports System.Runtime.InteropServices

''' <summary>
''' Every public member carries an Implements IMTWFLOW clause, which is why Clone can return the
''' interface type.
''' </summary>
Public Class MTWFLOW
    Implements IMTWFLOW

    ''' <summary>
    ''' Private and created only in the constructor, so all table access passes through the methods
    ''' below.
    ''' </summary>
    Private mTable As cz
    ''' <summary>
    ''' Replaced after each Find and each insert, never edited in place by this class. It is Friend
    ''' so InsertFromSimilarTable can read another MTWFLOW's record.
    ''' </summary>
    Friend mRecord As ct


#Region " Constructors "

    ''' <summary>
    ''' Creates the table, then takes mRecord from mTable.bfe(), so properties work as soon as
    ''' construction ends. No Open happens here.
    ''' </summary>
    Public Sub New()
        Try

            Me.mTable = New cz

            Me.mRecord = Me.mTable.bfe()

        Catch e As Exception

            ' Any failure in either step is rethrown to the caller.
            Throw e

        End Try
    End Sub
#End Region

#Region " Properties "

    ''' <summary>
    ''' Every property reads or writes the current mRecord object directly. This class does no
    ''' trimming, padding or range check.
    ''' </summary>
    Public Property lNLAcct() As Integer  Implements IMTWFLOW.lNLAcct
        Get
            Return Me.mRecord.lNLAcct
        End Get
        Set(ByVal Value As Integer)
            Me.mRecord.lNLAcct = Value
        End Set
    End Property

    Public Property sNLDept() As String  Implements IMTWFLOW.sNLDept
        Get
            Return Me.mRecord.sNLDept
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sNLDept = Value
        End Set
    End Property

    ''' <summary>
    ''' Held as an Integer, not a Date, and also used as the third part of key 0. No conversion
    ''' happens here.
    ''' </summary>
    Public Property dBatchDate() As Integer  Implements IMTWFLOW.dBatchDate
        Get
            Return Me.mRecord.dBatchDate
        End Get
        Set(ByVal Value As Integer)
            Me.mRecord.dBatchDate = Value
        End Set
    End Property

    Public Property lBatch() As Integer  Implements IMTWFLOW.lBatch
        Get
            Return Me.mRecord.lBatch
        End Get
        Set(ByVal Value As Integer)
            Me.mRecord.lBatch = Value
        End Set
    End Property

    ''' <summary>
    ''' A String in this record. It is also the leading part of keys 1 and 2, so its value decides
    ''' which group those searches start from.
    ''' </summary>
    Public Property sIO() As String  Implements IMTWFLOW.sIO
        Get
            Return Me.mRecord.sIO
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sIO = Value
        End Set
    End Property

    Public Property sSource() As String  Implements IMTWFLOW.sSource
        Get
            Return Me.mRecord.sSource
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sSource = Value
        End Set
    End Property

    Public Property sCode() As String  Implements IMTWFLOW.sCode
        Get
            Return Me.mRecord.sCode
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Marshalled as an OLE CURRENCY, a 64-bit integer scaled by 10,000, so an amount of 12.5
    ''' travels as 125000. Values needing more than four decimal places do not fit that form.
    ''' </summary>
    Public Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal  Implements IMTWFLOW.cAmt
        Get
            Return Me.mRecord.cAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            Me.mRecord.cAmt = Value
        End Set
    End Property

    Public Property sDesc() As String  Implements IMTWFLOW.sDesc
        Get
            Return Me.mRecord.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sDesc = Value
        End Set
    End Property

    Public Property sWho() As String  Implements IMTWFLOW.sWho
        Get
            Return Me.mRecord.sWho
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sWho = Value
        End Set
    End Property

#End Region

#Region " Standard Data Object Methods and Functions "

    ''' <summary>
    ''' Returns True only when the table's Length equals the value from mRecord.vk().
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTWFLOW.RecordLengthIsValid
        Return((Me.mTable.Length = Me.mRecord.vk())) 
    End Function

    Public Function GetLastError() As Integer Implements IMTWFLOW.GetLastError
        Return(Me.mTable.GetLastError())
    End Function

    ''' <summary>
    ''' Makes a new MTWFLOW with its own table and passes this record's vj to qk on the new record's
    ''' vj. The new table is not opened by Clone.
    ''' </summary>
    Public Function Clone() As IMTWFLOW Implements IMTWFLOW.Clone
        Dim Temp As New MTWFLOW()

        Temp.mRecord.vj.qk(Me.mRecord.vj)

        Return(Temp)
    End Function

    ''' <summary>
    ''' Reads xa() from whichever object mRecord holds at call time.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTWFLOW.CRC
        Return(Me.mRecord.xa())
    End Function

    Public ReadOnly Property TableName() As String Implements IMTWFLOW.TableName
        Get
            Return(Me.mTable.TableName)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTWFLOW.Count
        Get
            Return(Me.mTable.Count)
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTWFLOW.Length
        Get
            Return(Me.mTable.Length)
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTWFLOW.ReIndex
        Return(Me.mTable.ReIndex())
    End Function

    ''' <summary>
    ''' The xh name also serves all three key searches, PopulateKey0 and the insert setup. The
    ''' compiler tells them apart by argument count and types.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTWFLOW.Open
        Return(Me.mTable.xh(DataPath, FileName, OpenMode, TrxID))
    End Function

    Public Function Close() As Boolean Implements IMTWFLOW.Close
        Return(Me.mTable.Close)
    End Function

#Region "File Specific Methods and Functions"

#Region " Index Procedures "

    ''' <summary>
    ''' Resolves to xh(Integer, String, Integer). It returns no result, and mRecord stays as it is
    ''' until a Find runs.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer) Implements IMTWFLOW.SearchByKey0
        Me.mTable.xh(lNLAcct, sNLDept, dBatchDate)
    End Sub

    Public Sub SearchByNLAcctNLDeptBatchDate(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer) Implements IMTWFLOW.SearchByNLAcctNLDeptBatchDate
        Me.mTable.xh(lNLAcct, sNLDept, dBatchDate)
    End Sub

    Public Sub PopulateKey0() Implements IMTWFLOW.PopulateKey0
        Me.mTable.xh()
    End Sub

    ''' <summary>
    ''' Resolves to xh(String, Integer, String). This has the same argument count as key 0, so the
    ''' two overloads are told apart only by the order of their types.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sIO As String, ByVal lNLAcct As Integer, ByVal sNLDept As String) Implements IMTWFLOW.SearchByKey1
        Me.mTable.xh(sIO, lNLAcct, sNLDept)
    End Sub

    Public Sub SearchByIONLAcctNLDept(ByVal sIO As String, ByVal lNLAcct As Integer, ByVal sNLDept As String) Implements IMTWFLOW.SearchByIONLAcctNLDept
        Me.mTable.xh(sIO, lNLAcct, sNLDept)
    End Sub

    Public Sub PopulateKey1() Implements IMTWFLOW.PopulateKey1
        Me.mTable.xi()
    End Sub

    ''' <summary>
    ''' Two String arguments resolve to xh(String, String), distinct from both three-argument
    ''' searches.
    ''' </summary>
    Public Sub SearchByKey2(ByVal sIO As String, ByVal sSource As String) Implements IMTWFLOW.SearchByKey2
        Me.mTable.xh(sIO, sSource)
    End Sub

    Public Sub SearchByIOSource(ByVal sIO As String, ByVal sSource As String) Implements IMTWFLOW.SearchByIOSource
        Me.mTable.xh(sIO, sSource)
    End Sub

    ''' <summary>
    ''' Each key uses its own Populate call: xh() for key 0, xi() for key 1 and xj() for key 2.
    ''' </summary>
    Public Sub PopulateKey2() Implements IMTWFLOW.PopulateKey2
        Me.mTable.xj()
    End Sub

#End Region

#Region " Find Procedures "

    ''' <summary>
    ''' Each Find method asks mTable with LockType, which defaults to btrLock.None. It then
    ''' reassigns mRecord from bfe() and returns the table's result unchanged.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWFLOW.FindLessOrEqual
        Dim Result As Boolean
        
        Result = Me.mTable.FindLessOrEqual(LockType)
        ' This runs whether the find succeeded or not, so after a failure the properties read
        ' whatever bfe() returns.
        Me.mRecord = Me.mTable.bfe()

        Return(Result)
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWFLOW.FindLessThan
        Dim Result As Boolean
        
        Result = Me.mTable.FindLessThan(LockType)
        Me.mRecord = Me.mTable.bfe()

        Return(Result)
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWFLOW.FindLast
        Dim Result As Boolean
        
        Result = Me.mTable.FindLast(LockType)
        Me.mRecord = Me.mTable.bfe()

        Return(Result)
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWFLOW.FindPrevious
        Dim Result As Boolean
        
        Result = Me.mTable.FindPrevious(LockType)
        Me.mRecord = Me.mTable.bfe()

        Return(Result)
    End Function
    
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWFLOW.FindExact
        Dim Result As Boolean
        
        Result = Me.mTable.FindExact(LockType)
        Me.mRecord = Me.mTable.bfe()

        Return(Result)
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWFLOW.FindNext
        Dim Result As Boolean
        
        Result = Me.mTable.FindNext(LockType)
        Me.mRecord = Me.mTable.bfe()

        Return(Result)
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWFLOW.FindFirst
        Dim Result As Boolean
        
        Result = Me.mTable.FindFirst(LockType)
        Me.mRecord = Me.mTable.bfe()

        Return(Result)
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWFLOW.FindNearest
        Dim Result As Boolean
        
        Result = Me.mTable.FindNearest(LockType)
        Me.mRecord = Me.mTable.bfe()

        Return(Result)
    End Function

#End Region

#End Region

#End Region

#Region " Standard Data Modification Methods and Functions "

    ''' <summary>
    ''' Does not reassign mRecord, unlike Insert.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTWFLOW.Update
        Return(Me.mTable.Update())
    End Function

    ''' <summary>
    ''' Passes Me as the source, so the insert uses this instance's current record.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTWFLOW.Insert
        Dim Result As Boolean 

        Result = Me.InsertFromSimilarTable(Me)

        Return(Result)
    End Function

    ''' <summary>
    ''' Table may be Me but not Nothing, since Table.mRecord is read before anything else. A Clone
    ''' of it is handed to xh, and then mTable.Insert runs.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTWFLOW) As Boolean Implements IMTWFLOW.InsertFromSimilarTable
        Dim Result As Boolean

        'Setup Record Fields for Insertion
        Me.mTable.xh(Table.mRecord.Clone())

        'Reset Record Fields to match members of the FileSpec
        'THIS MUST FOLLOW ANY ROUTINE WHICH CHANGES THE RECORD FIELDS COLLECTION
        Result = Me.mTable.Insert()
        ' Runs whatever Insert returned. When Table is Me, this replaces the record that was just
        ' cloned.
        Me.mRecord = Me.mTable.bfe()

        Return(Result)
    End Function

    ''' <summary>
    ''' Returns the table's result, and mRecord is untouched.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTWFLOW.Zap
        Return(Me.mTable.Zap())
    End Function
#End Region

End Class
