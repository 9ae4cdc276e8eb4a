''' <summary>
''' Presents one record of the table held in mTable as typed properties, each of which reads or
''' writes the matching field of mRecord. Open, Close, ReIndex, Zap, Update and the key Search and
''' Populate calls go straight to mTable, and their results come back unchanged. Each Find method
''' asks mTable to move and then replaces mRecord with the object returned by mTable.bdv(). Property
''' reads after a Find therefore reflect that newly taken object. Insert runs through
''' InsertFromSimilarTable, which hands a Clone of a record to mTable, inserts it and refreshes
''' mRecord in the same way. mRecord is Friend so that one instance can read another instance's
''' record during that insert.
''' </summary>
Public Class MTW541
    Implements IMTW541

    ''' <summary>
    ''' Private and created only in the constructor. Every table operation therefore goes through
    ''' the wrapper methods below, and no caller can swap the table out from under mRecord.
    ''' </summary>
    Private mTable As ak
    ''' <summary>
    ''' The properties read and write this object. It is replaced, not edited, after each Find and
    ''' after an insert, so a reference to it taken earlier may no longer be the one the properties
    ''' use. It is Friend so that InsertFromSimilarTable can read it from a second MTW541.
    ''' </summary>
    Friend mRecord As aq


#Region " Constructors "

    ''' <summary>
    ''' Creates the table first and then takes mRecord from it, so mRecord is set before any
    ''' property can be touched. The constructor itself calls no Open.
    ''' </summary>
    Public Sub New()
        Try

            Me.mTable = New ak

            Me.mRecord = Me.mTable.bdv()

        Catch e As Exception

            ' A failure in either step is rethrown to the caller, so no partly built instance is
            ' handed out.
            Throw e

        End Try
    End Sub
#End Region

#Region " Properties "

    ''' <summary>
    ''' Like every property in this class, this reads and writes mRecord directly. A value set now
    ''' goes into the current mRecord object, and whether it survives a later Find or Insert depends
    ''' on what mTable.bdv() then returns.
    ''' </summary>
    Public Property lSONum() As Integer  Implements IMTW541.lSONum
        Get
            Return Me.mRecord.lSONum
        End Get
        Set(ByVal Value As Integer)
            Me.mRecord.lSONum = Value
        End Set
    End Property

    Public Property sCCode() As String  Implements IMTW541.sCCode
        Get
            Return Me.mRecord.sCCode
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sCCode = Value
        End Set
    End Property

    Public Property sName() As String  Implements IMTW541.sName
        Get
            Return Me.mRecord.sName
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sName = Value
        End Set
    End Property

    Public Property sPCode() As String  Implements IMTW541.sPCode
        Get
            Return Me.mRecord.sPCode
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sPCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Held as an Integer, not a Date. Callers supply whatever numeric form the record uses, and no
    ''' conversion happens here. dDateSent works the same way.
    ''' </summary>
    Public Property dSODate() As Integer  Implements IMTW541.dSODate
        Get
            Return Me.mRecord.dSODate
        End Get
        Set(ByVal Value As Integer)
            Me.mRecord.dSODate = Value
        End Set
    End Property

    Public Property sSODesc() As String  Implements IMTW541.sSODesc
        Get
            Return Me.mRecord.sSODesc
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sSODesc = Value
        End Set
    End Property

    ''' <summary>
    ''' Single keeps about seven significant digits, so a quantity of 16,777,217 reads back as
    ''' 16,777,216. The same limit applies to sngBOQty, sngShipQty and sngInvdQty.
    ''' </summary>
    Public Property sngQty() As Single  Implements IMTW541.sngQty
        Get
            Return Me.mRecord.sngQty
        End Get
        Set(ByVal Value As Single)
            Me.mRecord.sngQty = Value
        End Set
    End Property

    Public Property sCustOrd() As String  Implements IMTW541.sCustOrd
        Get
            Return Me.mRecord.sCustOrd
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sCustOrd = Value
        End Set
    End Property

    Public Property sngBOQty() As Single  Implements IMTW541.sngBOQty
        Get
            Return Me.mRecord.sngBOQty
        End Get
        Set(ByVal Value As Single)
            Me.mRecord.sngBOQty = Value
        End Set
    End Property

    Public Property sngShipQty() As Single  Implements IMTW541.sngShipQty
        Get
            Return Me.mRecord.sngShipQty
        End Get
        Set(ByVal Value As Single)
            Me.mRecord.sngShipQty = Value
        End Set
    End Property

    Public Property sngInvdQty() As Single  Implements IMTW541.sngInvdQty
        Get
            Return Me.mRecord.sngInvdQty
        End Get
        Set(ByVal Value As Single)
            Me.mRecord.sngInvdQty = Value
        End Set
    End Property

    Public Property sDesc() As String  Implements IMTW541.sDesc
        Get
            Return Me.mRecord.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sDesc = Value
        End Set
    End Property

    Public Property dDateSent() As Integer  Implements IMTW541.dDateSent
        Get
            Return Me.mRecord.dDateSent
        End Get
        Set(ByVal Value As Integer)
            Me.mRecord.dDateSent = Value
        End Set
    End Property

    Public Property lBatch() As Integer  Implements IMTW541.lBatch
        Get
            Return Me.mRecord.lBatch
        End Get
        Set(ByVal Value As Integer)
            Me.mRecord.lBatch = Value
        End Set
    End Property

#End Region

#Region " Standard Data Object Methods and Functions "

    ''' <summary>
    ''' Returns True only when the table's Length equals the value from mRecord.vk(). Any difference
    ''' gives False, and nothing is corrected.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTW541.RecordLengthIsValid
        Return((Me.mTable.Length = Me.mRecord.vk())) 
    End Function

    Public Function GetLastError() As Integer Implements IMTW541.GetLastError
        Return(Me.mTable.GetLastError())
    End Function

    ''' <summary>
    ''' Builds a fresh MTW541, which gets its own new table, then passes this record's vj to qk on
    ''' the new record's vj. Clone does not call Open on the new instance.
    ''' </summary>
    Public Function Clone() As IMTW541 Implements IMTW541.Clone
        Dim Temp As New MTW541()

        Temp.mRecord.vj.qk(Me.mRecord.vj)

        Return(Temp)
    End Function

    ''' <summary>
    ''' Reads sd() from whichever object mRecord holds at call time, so the result follows the last
    ''' Find or insert.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTW541.CRC
        Return(Me.mRecord.sd())
    End Function

    Public ReadOnly Property TableName() As String Implements IMTW541.TableName
        Get
            Return(Me.mTable.TableName)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTW541.Count
        Get
            Return(Me.mTable.Count)
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTW541.Length
        Get
            Return(Me.mTable.Length)
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTW541.ReIndex
        Return(Me.mTable.ReIndex())
    End Function

    ''' <summary>
    ''' All four arguments go to mTable.ro unchanged. The same ro name also serves the key 0, key 2
    ''' and key 3 searches and the insert setup, and the compiler tells these apart only by argument
    ''' count and types.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTW541.Open
        Return(Me.mTable.ro(DataPath, FileName, OpenMode, TrxID))
    End Function

    Public Function Close() As Boolean Implements IMTW541.Close
        Return(Me.mTable.Close)
    End Function

#Region "File Specific Methods and Functions"

#Region " Index Procedures "

    ''' <summary>
    ''' As a Sub, this reports nothing about the key values it is given. SearchByCCodeSONum makes
    ''' the identical call. mRecord is reassigned only by the Find methods and by inserts, never
    ''' here.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sCCode As String, ByVal lSONum As Integer) Implements IMTW541.SearchByKey0
        Me.mTable.ro(sCCode, lSONum)
    End Sub

    Public Sub SearchByCCodeSONum(ByVal sCCode As String, ByVal lSONum As Integer) Implements IMTW541.SearchByCCodeSONum
        Me.mTable.ro(sCCode, lSONum)
    End Sub

    ''' <summary>
    ''' Calls ro with no arguments. PopulateKey1, PopulateKey2 and PopulateKey3 each use a
    ''' differently named call instead (rp, rq and rr).
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTW541.PopulateKey0
        Me.mTable.ro()
    End Sub

    Public Sub SearchByKey1(ByVal sPCode As String, ByVal lSONum As Integer) Implements IMTW541.SearchByKey1
        Me.mTable.rq(sPCode, lSONum)
    End Sub

    Public Sub SearchByPCodeSONum(ByVal sPCode As String, ByVal lSONum As Integer) Implements IMTW541.SearchByPCodeSONum
        Me.mTable.rq(sPCode, lSONum)
    End Sub

    Public Sub PopulateKey1() Implements IMTW541.PopulateKey1
        Me.mTable.rp()
    End Sub

    ''' <summary>
    ''' Key 2 takes lSONum alone. With a single Integer argument, the call resolves to a different
    ''' ro overload from the two-argument key searches.
    ''' </summary>
    Public Sub SearchByKey2(ByVal lSONum As Integer) Implements IMTW541.SearchByKey2
        Me.mTable.ro(lSONum)
    End Sub

    Public Sub SearchBySONum(ByVal lSONum As Integer) Implements IMTW541.SearchBySONum
        Me.mTable.ro(lSONum)
    End Sub

    Public Sub PopulateKey2() Implements IMTW541.PopulateKey2
        Me.mTable.rq()
    End Sub

    ''' <summary>
    ''' Both arguments are Integer, so this resolves to ro(Integer, Integer), distinct from key 0's
    ''' ro(String, Integer). Passing the two values in swapped order still compiles but searches on
    ''' the wrong values.
    ''' </summary>
    Public Sub SearchByKey3(ByVal dSODate As Integer, ByVal lSONum As Integer) Implements IMTW541.SearchByKey3
        Me.mTable.ro(dSODate, lSONum)
    End Sub

    Public Sub SearchBySODateSONum(ByVal dSODate As Integer, ByVal lSONum As Integer) Implements IMTW541.SearchBySODateSONum
        Me.mTable.ro(dSODate, lSONum)
    End Sub

    Public Sub PopulateKey3() Implements IMTW541.PopulateKey3
        Me.mTable.rr()
    End Sub

#End Region

#Region " Find Procedures "

    ''' <summary>
    ''' Every Find method follows the same three steps. It asks mTable, reassigns mRecord from
    ''' mTable.bdv() whether or not the find succeeded, and returns the table's result untouched.
    ''' LockType defaults to btrLock.None.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW541.FindLessOrEqual
        Dim Result As Boolean
        
        Result = Me.mTable.FindLessOrEqual(LockType)
        ' This runs even when Result is False. After a failed find, the properties read whatever
        ' bdv() now returns, which is not necessarily the record held before.
        Me.mRecord = Me.mTable.bdv()

        Return(Result)
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW541.FindLessThan
        Dim Result As Boolean
        
        Result = Me.mTable.FindLessThan(LockType)
        Me.mRecord = Me.mTable.bdv()

        Return(Result)
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW541.FindLast
        Dim Result As Boolean
        
        Result = Me.mTable.FindLast(LockType)
        Me.mRecord = Me.mTable.bdv()

        Return(Result)
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW541.FindPrevious
        Dim Result As Boolean
        
        Result = Me.mTable.FindPrevious(LockType)
        Me.mRecord = Me.mTable.bdv()

        Return(Result)
    End Function
    
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW541.FindExact
        Dim Result As Boolean
        
        Result = Me.mTable.FindExact(LockType)
        Me.mRecord = Me.mTable.bdv()

        Return(Result)
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW541.FindNext
        Dim Result As Boolean
        
        Result = Me.mTable.FindNext(LockType)
        Me.mRecord = Me.mTable.bdv()

        Return(Result)
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW541.FindFirst
        Dim Result As Boolean
        
        Result = Me.mTable.FindFirst(LockType)
        Me.mRecord = Me.mTable.bdv()

        Return(Result)
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTW541.FindNearest
        Dim Result As Boolean
        
        Result = Me.mTable.FindNearest(LockType)
        Me.mRecord = Me.mTable.bdv()

        Return(Result)
    End Function

#End Region

#End Region

#End Region

#Region " Standard Data Modification Methods and Functions "

    ''' <summary>
    ''' Unlike Insert, this leaves mRecord as the same object after the table call.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTW541.Update
        Return(Me.mTable.Update())
    End Function

    ''' <summary>
    ''' Inserts the current record by passing this instance as the source, so the insert and refresh
    ''' steps live in one place.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTW541.Insert
        Dim Result As Boolean 

        Result = Me.InsertFromSimilarTable(Me)

        Return(Result)
    End Function

    ''' <summary>
    ''' Table may be Me but must not be Nothing, because its mRecord is read first.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTW541) As Boolean Implements IMTW541.InsertFromSimilarTable
        Dim Result As Boolean

        'Setup Record Fields for Insertion
        Me.mTable.ro(Table.mRecord.Clone())

        'Reset Record Fields to match members of the FileSpec
        'THIS MUST FOLLOW ANY ROUTINE WHICH CHANGES THE RECORD FIELDS COLLECTION
        Result = Me.mTable.Insert()
        ' This runs whether or not the insert succeeded. When Table is Me, it replaces the very
        ' record whose Clone was just handed to ro.
        Me.mRecord = Me.mTable.bdv()

        Return(Result)
    End Function

    ''' <summary>
    ''' The result comes straight from mTable.Zap, and mRecord is left as it was.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTW541.Zap
        Return(Me.mTable.Zap())
    End Function
#End Region

End Class
