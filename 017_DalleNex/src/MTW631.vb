''' <summary>
''' Wraps a table whose record has two fields, sSlsp and lSONum, and exposes them as properties over
''' mRecord. Open, close, key search, find and modification calls are passed to mTable. Only key 0
''' is defined, on sSlsp then lSONum, with a numbered Search method, a named twin making the same
''' call, and PopulateKey0. Each Find asks mTable to move and then reassigns mRecord from
''' mTable.bdz(), and InsertFromSimilarTable does the same after inserting. Property reads therefore
''' follow the object the table last handed back, and mRecord is Friend so a source instance's
''' record can be read during an insert.
''' </summary>
Public Class MTW631
    Implements IMTW631

    Private mTable As aw
    ''' <summary>
    ''' Replaced after each Find and each insert. It is Friend so that another MTW631 passed to
    ''' InsertFromSimilarTable can have its record read.
    ''' </summary>
    Friend mRecord As au


#Region " Constructors "

    ''' <summary>
    ''' Builds the table, then takes mRecord from mTable.bdz(). An exception from either step is
    ''' rethrown to the caller, and no Open is called here.
    ''' </summary>
    Public Sub New()
        Try

            Me.mTable = New aw

            Me.mRecord = Me.mTable.bdz()

        Catch e As Exception

            Throw e

        End Try
    End Sub
#End Region

#Region " Properties "

    ''' <summary>
    ''' Reads and writes mRecord's field directly, so the value goes into whichever object mRecord
    ''' holds at that moment. The same applies to lSONum.
    ''' </summary>
    Public Property sSlsp() As String  Implements IMTW631.sSlsp
        Get
            Return Me.mRecord.sSlsp
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sSlsp = Value
        End Set
    End Property

    Public Property lSONum() As Integer  Implements IMTW631.lSONum
        Get
            Return Me.mRecord.lSONum
        End Get
        Set(ByVal Value As Integer)
            Me.mRecord.lSONum = Value
        End Set
    End Property

#End Region

#Region " Standard Data Object Methods and Functions "

    ''' <summary>
    ''' Returns True only when the table's Length matches the value from mRecord.vk().
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTW631.RecordLengthIsValid
        Return((Me.mTable.Length = Me.mRecord.vk())) 
    End Function

    Public Function GetLastError() As Integer Implements IMTW631.GetLastError
        Return(Me.mTable.GetLastError())
    End Function

    ''' <summary>
    ''' Creates a new MTW631 with its own table and passes this record's vj to qk on the new
    ''' record's vj. The new instance's table is not opened here.
    ''' </summary>
    Public Function Clone() As IMTW631 Implements IMTW631.Clone
        Dim Temp As New MTW631()

        Temp.mRecord.vj.qk(Me.mRecord.vj)

        Return(Temp)
    End Function

    ''' <summary>
    ''' Reads sg() from the object mRecord currently holds.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTW631.CRC
        Return(Me.mRecord.sg())
    End Function

    Public ReadOnly Property TableName() As String Implements IMTW631.TableName
        Get
            Return(Me.mTable.TableName)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTW631.Count
        Get
            Return(Me.mTable.Count)
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTW631.Length
        Get
            Return(Me.mTable.Length)
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTW631.ReIndex
        Return(Me.mTable.ReIndex())
    End Function

    ''' <summary>
    ''' The sl name is also used for the key search and for insert setup. The compiler tells them
    ''' apart by argument count and types.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTW631.Open
        Return(Me.mTable.sl(DataPath, FileName, OpenMode, TrxID))
    End Function

    Public Function Close() As Boolean Implements IMTW631.Close
        Return(Me.mTable.Close)
    End Function

#Region "File Specific Methods and Functions"

#Region " Index Procedures "

    ''' <summary>
    ''' A Sub, so it returns no result. SearchBySlspSONum makes the same call. mRecord is not
    ''' touched until a Find runs.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sSlsp As String, ByVal lSONum As Integer) Implements IMTW631.SearchByKey0
        Me.mTable.sl(sSlsp, lSONum)
    End Sub

    Public Sub SearchBySlspSONum(ByVal sSlsp As String, ByVal lSONum As Integer) Implements IMTW631.SearchBySlspSONum
        Me.mTable.sl(sSlsp, lSONum)
    End Sub

    ''' <summary>
    ''' Calls sl with no arguments, the overload chosen when nothing is passed.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTW631.PopulateKey0
        Me.mTable.sl()
    End Sub

#End Region

#Region " Find Procedures "

    ''' <summary>
    ''' Calls the table's find with LockType, which defaults to btrLock.None. It then reassigns
    ''' mRecord from bdz() even when the find fails and returns the table's result unchanged. The
    ''' other seven Find methods follow the same steps.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW631.FindLessOrEqual
        Dim Result As Boolean
        
        Result = Me.mTable.FindLessOrEqual(LockType)
        Me.mRecord = Me.mTable.bdz()

        Return(Result)
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW631.FindLessThan
        Dim Result As Boolean
        
        Result = Me.mTable.FindLessThan(LockType)
        Me.mRecord = Me.mTable.bdz()

        Return(Result)
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW631.FindLast
        Dim Result As Boolean
        
        Result = Me.mTable.FindLast(LockType)
        Me.mRecord = Me.mTable.bdz()

        Return(Result)
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW631.FindPrevious
        Dim Result As Boolean
        
        Result = Me.mTable.FindPrevious(LockType)
        Me.mRecord = Me.mTable.bdz()

        Return(Result)
    End Function
    
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW631.FindExact
        Dim Result As Boolean
        
        Result = Me.mTable.FindExact(LockType)
        Me.mRecord = Me.mTable.bdz()

        Return(Result)
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW631.FindNext
        Dim Result As Boolean
        
        Result = Me.mTable.FindNext(LockType)
        Me.mRecord = Me.mTable.bdz()

        Return(Result)
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW631.FindFirst
        Dim Result As Boolean
        
        Result = Me.mTable.FindFirst(LockType)
        Me.mRecord = Me.mTable.bdz()

        Return(Result)
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW631.FindNearest
        Dim Result As Boolean
        
        Result = Me.mTable.FindNearest(LockType)
        Me.mRecord = Me.mTable.bdz()

        Return(Result)
    End Function

#End Region

#End Region

#End Region

#Region " Standard Data Modification Methods and Functions "

    ''' <summary>
    ''' Does not reassign mRecord afterwards, unlike Insert.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTW631.Update
        Return(Me.mTable.Update())
    End Function

    ''' <summary>
    ''' Routes through InsertFromSimilarTable with Me as the source, so this instance's own record
    ''' is the one inserted.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTW631.Insert
        Dim Result As Boolean 

        Result = Me.InsertFromSimilarTable(Me)

        Return(Result)
    End Function

    ''' <summary>
    ''' Table may be this same instance, but it cannot be Nothing because Table.mRecord is read at
    ''' once. A Clone of that record goes to sl, then mTable.Insert runs, then mRecord is reassigned
    ''' from bdz().
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTW631) As Boolean Implements IMTW631.InsertFromSimilarTable
        Dim Result As Boolean

        'Setup Record Fields for Insertion
        Me.mTable.sl(Table.mRecord.Clone())

        'Reset Record Fields to match members of the FileSpec
        'THIS MUST FOLLOW ANY ROUTINE WHICH CHANGES THE RECORD FIELDS COLLECTION
        Result = Me.mTable.Insert()
        ' Reassigned whatever Insert returned. When Table is Me, this replaces the record whose
        ' Clone was just passed to sl.
        Me.mRecord = Me.mTable.bdz()

        Return(Result)
    End Function

    ''' <summary>
    ''' Returns the table's result, and mRecord is left unchanged.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTW631.Zap
        Return(Me.mTable.Zap())
    End Function
#End Region

End Class
