' Exposes a record of three fields, sUserCode, lBatch and cRemBal, as properties over mRecord and
' passes table operations through to mTable. InteropServices supplies the MarshalAs attribute that
' gives cRemBal the CURRENCY form. Key 0 searches on lBatch alone, and key 1 searches on sUserCode
' then lBatch. Each key has a Search method, a named alias and a Populate method. Every Find and
' InsertFromSimilarTable call reassigns mRecord from mTable.bfd() after calling the table, so the
' properties read the object the table last handed back.
Imports System.Runtime.InteropServices

''' <summary>
''' Every public member carries an Implements IMTWAGED clause, so callers can hold instances through
''' that interface, as Clone's return type does.
''' </summary>
Public Class MTWAGED
    Implements IMTWAGED

    Private mTable As cs
    ''' <summary>
    ''' Replaced after each Find and each insert. It is Friend so InsertFromSimilarTable can read
    ''' the record of a second MTWAGED.
    ''' </summary>
    Friend mRecord As co


#Region " Constructors "

    ''' <summary>
    ''' Creates the table before taking mRecord from mTable.bfd(), so the properties have an object
    ''' as soon as construction ends. Any exception is rethrown, and Open is not called here.
    ''' </summary>
    Public Sub New()
        Try

            Me.mTable = New cs

            Me.mRecord = Me.mTable.bfd()

        Catch e As Exception

            Throw e

        End Try
    End Sub
#End Region

#Region " Properties "

    Public Property sUserCode() As String  Implements IMTWAGED.sUserCode
        Get
            Return Me.mRecord.sUserCode
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sUserCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Like the other properties, this reads and writes the current mRecord object directly.
    ''' </summary>
    Public Property lBatch() As Integer  Implements IMTWAGED.lBatch
        Get
            Return Me.mRecord.lBatch
        End Get
        Set(ByVal Value As Integer)
            Me.mRecord.lBatch = Value
        End Set
    End Property

    ''' <summary>
    ''' MarshalAs(UnmanagedType.Currency) marks the value as an OLE CURRENCY for interop, which is a
    ''' 64-bit integer scaled by 10,000. A balance of 12.5 therefore travels as 125000, and digits
    ''' beyond four decimal places have no room.
    ''' </summary>
    Public Property cRemBal() As <MarshalAs(UnmanagedType.Currency)> Decimal  Implements IMTWAGED.cRemBal
        Get
            Return Me.mRecord.cRemBal
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            Me.mRecord.cRemBal = Value
        End Set
    End Property

#End Region

#Region " Standard Data Object Methods and Functions "

    ''' <summary>
    ''' Returns True only when the table's Length equals the value from mRecord.vk().
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTWAGED.RecordLengthIsValid
        Return((Me.mTable.Length = Me.mRecord.vk())) 
    End Function

    Public Function GetLastError() As Integer Implements IMTWAGED.GetLastError
        Return(Me.mTable.GetLastError())
    End Function

    ''' <summary>
    ''' Builds a new MTWAGED with its own table and passes this record's vj to qk on the new
    ''' record's vj. The copy's table is not opened by Clone.
    ''' </summary>
    Public Function Clone() As IMTWAGED Implements IMTWAGED.Clone
        Dim Temp As New MTWAGED()

        Temp.mRecord.vj.qk(Me.mRecord.vj)

        Return(Temp)
    End Function

    ''' <summary>
    ''' Reads wn() from whichever object mRecord holds at call time.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTWAGED.CRC
        Return(Me.mRecord.wn())
    End Function

    Public ReadOnly Property TableName() As String Implements IMTWAGED.TableName
        Get
            Return(Me.mTable.TableName)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTWAGED.Count
        Get
            Return(Me.mTable.Count)
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTWAGED.Length
        Get
            Return(Me.mTable.Length)
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTWAGED.ReIndex
        Return(Me.mTable.ReIndex())
    End Function

    ''' <summary>
    ''' The wy name is shared with both key searches, PopulateKey0 and the insert setup. The
    ''' compiler picks among them by argument count and types.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTWAGED.Open
        Return(Me.mTable.wy(DataPath, FileName, OpenMode, TrxID))
    End Function

    Public Function Close() As Boolean Implements IMTWAGED.Close
        Return(Me.mTable.Close)
    End Function

#Region "File Specific Methods and Functions"

#Region " Index Procedures "

    ''' <summary>
    ''' A single Integer argument resolves this to wy(Integer), distinct from Open's four-argument
    ''' wy. It returns no result.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lBatch As Integer) Implements IMTWAGED.SearchByKey0
        Me.mTable.wy(lBatch)
    End Sub

    ''' <summary>
    ''' Named alias of SearchByKey0, making the same call.
    ''' </summary>
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTWAGED.SearchByBatch
        Me.mTable.wy(lBatch)
    End Sub

    ''' <summary>
    ''' Calls wy with no arguments, while key 1's Populate uses wz instead.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTWAGED.PopulateKey0
        Me.mTable.wy()
    End Sub

    ''' <summary>
    ''' The String argument comes first, so this resolves to wy(String, Integer), and reversing the
    ''' order does not match that overload. It returns no result.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sUserCode As String, ByVal lBatch As Integer) Implements IMTWAGED.SearchByKey1
        Me.mTable.wy(sUserCode, lBatch)
    End Sub

    ''' <summary>
    ''' Named alias of SearchByKey1, making the same call.
    ''' </summary>
    Public Sub SearchByUserCodeBatch(ByVal sUserCode As String, ByVal lBatch As Integer) Implements IMTWAGED.SearchByUserCodeBatch
        Me.mTable.wy(sUserCode, lBatch)
    End Sub

    Public Sub PopulateKey1() Implements IMTWAGED.PopulateKey1
        Me.mTable.wz()
    End Sub

#End Region

#Region " Find Procedures "

    ''' <summary>
    ''' Each Find method asks mTable with LockType, which defaults to btrLock.None. It then
    ''' reassigns mRecord from bfd() and returns the table's result unchanged.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWAGED.FindLessOrEqual
        Dim Result As Boolean
        
        Result = Me.mTable.FindLessOrEqual(LockType)
        ' This runs even after a failed find, so the properties then read whatever bfd() returns.
        Me.mRecord = Me.mTable.bfd()

        Return(Result)
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWAGED.FindLessThan
        Dim Result As Boolean
        
        Result = Me.mTable.FindLessThan(LockType)
        Me.mRecord = Me.mTable.bfd()

        Return(Result)
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWAGED.FindLast
        Dim Result As Boolean
        
        Result = Me.mTable.FindLast(LockType)
        Me.mRecord = Me.mTable.bfd()

        Return(Result)
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWAGED.FindPrevious
        Dim Result As Boolean
        
        Result = Me.mTable.FindPrevious(LockType)
        Me.mRecord = Me.mTable.bfd()

        Return(Result)
    End Function
    
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWAGED.FindExact
        Dim Result As Boolean
        
        Result = Me.mTable.FindExact(LockType)
        Me.mRecord = Me.mTable.bfd()

        Return(Result)
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWAGED.FindNext
        Dim Result As Boolean
        
        Result = Me.mTable.FindNext(LockType)
        Me.mRecord = Me.mTable.bfd()

        Return(Result)
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWAGED.FindFirst
        Dim Result As Boolean
        
        Result = Me.mTable.FindFirst(LockType)
        Me.mRecord = Me.mTable.bfd()

        Return(Result)
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWAGED.FindNearest
        Dim Result As Boolean
        
        Result = Me.mTable.FindNearest(LockType)
        Me.mRecord = Me.mTable.bfd()

        Return(Result)
    End Function

#End Region

#End Region

#End Region

#Region " Standard Data Modification Methods and Functions "

    ''' <summary>
    ''' Leaves mRecord as the same object, unlike Insert.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTWAGED.Update
        Return(Me.mTable.Update())
    End Function

    ''' <summary>
    ''' Passes Me as the source, so this instance's own record is inserted.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTWAGED.Insert
        Dim Result As Boolean 

        Result = Me.InsertFromSimilarTable(Me)

        Return(Result)
    End Function

    ''' <summary>
    ''' Table must not be Nothing because its mRecord is read first, though it may be Me. A Clone of
    ''' that record goes to wy before mTable.Insert runs.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTWAGED) As Boolean Implements IMTWAGED.InsertFromSimilarTable
        Dim Result As Boolean

        'Setup Record Fields for Insertion
        Me.mTable.wy(Table.mRecord.Clone())

        'Reset Record Fields to match members of the FileSpec
        'THIS MUST FOLLOW ANY ROUTINE WHICH CHANGES THE RECORD FIELDS COLLECTION
        Result = Me.mTable.Insert()
        ' Runs whether or not the insert succeeded. When Table is Me, this replaces the record
        ' that was just cloned.
        Me.mRecord = Me.mTable.bfd()

        Return(Result)
    End Function

    ''' <summary>
    ''' Returns the table's result and leaves mRecord as it is.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTWAGED.Zap
        Return(Me.mTable.Zap())
    End Function
#End Region

End Class
