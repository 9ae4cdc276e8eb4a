''' <summary>
''' Summary of MTARBT.
''' </summary>
Public Class MTARBT
    Implements IMTARBT

    ''' <summary>
    ''' Created once by the constructor and never replaced; it answers every file, count and error
    ''' query in this class.
    ''' </summary>
    Private Manager As CMTARBT_DAO
    ''' <summary>
    ''' Friend so Clone and InsertFromSimilarTable can reach another instance's record. It is
    ''' reassigned after every Find and Insert, so earlier references may no longer be the object
    ''' the properties use.
    ''' </summary>
    Friend oRecord As CMTARBT_PROPERTIES

    ''' <summary>
    ''' If creating the manager or casting its record fails, the exception is rethrown, so the
    ''' caller gets no instance.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Try
            Manager = New CMTARBT_DAO
            ' CType raises InvalidCastException when GetRecord returns another type; the Find and
            ' Insert methods repeat this cast.
            oRecord = CType(Manager.GetRecord(), CMTARBT_PROPERTIES)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#Region "MTARBT Properties"
    ''' <summary>
    ''' Every property forwards to the same-named oRecord field with no checks of its own; lId alone
    ''' is the key that SearchByKey0 takes.
    ''' </summary>
    Public Property lId() As Integer Implements IMTARBT.lId
        Get
            Return oRecord.lId
        End Get
        Set(ByVal Value As Integer)
            oRecord.lId = Value
        End Set
    End Property

    ''' <summary>
    ''' With lInstanceID below, this forms the two-part key that SearchByKey1 takes.
    ''' </summary>
    Public Property lBatch() As Integer Implements IMTARBT.lBatch
        Get
            Return oRecord.lBatch
        End Get
        Set(ByVal Value As Integer)
            oRecord.lBatch = Value
        End Set
    End Property

    Public Property lInstanceID() As Integer Implements IMTARBT.lInstanceID
        Get
            Return oRecord.lInstanceID
        End Get
        Set(ByVal Value As Integer)
            oRecord.lInstanceID = Value
        End Set
    End Property

    ''' <summary>
    ''' Held as an Integer, not a Date, and passed through unchanged, as is dInvDate.
    ''' </summary>
    Public Property dBatchDate() As Integer Implements IMTARBT.dBatchDate
        Get
            Return oRecord.dBatchDate
        End Get
        Set(ByVal Value As Integer)
            oRecord.dBatchDate = Value
        End Set
    End Property

    Public Property dInvDate() As Integer Implements IMTARBT.dInvDate
        Get
            Return oRecord.dInvDate
        End Get
        Set(ByVal Value As Integer)
            oRecord.dInvDate = Value
        End Set
    End Property

    Public Property sCode() As String Implements IMTARBT.sCode
        Get
            Return oRecord.sCode
        End Get
        Set(ByVal Value As String)
            oRecord.sCode = Value
        End Set
    End Property

    Public Property sSource() As String Implements IMTARBT.sSource
        Get
            Return oRecord.sSource
        End Get
        Set(ByVal Value As String)
            oRecord.sSource = Value
        End Set
    End Property

    Public Property sType() As String Implements IMTARBT.sType
        Get
            Return oRecord.sType
        End Get
        Set(ByVal Value As String)
            oRecord.sType = Value
        End Set
    End Property

    Public Property sSubType() As String Implements IMTARBT.sSubType
        Get
            Return oRecord.sSubType
        End Get
        Set(ByVal Value As String)
            oRecord.sSubType = Value
        End Set
    End Property

    Public Property XXXsInvNum() As String Implements IMTARBT.XXXsInvNum
        Get
            Return oRecord.XXXsInvNum
        End Get
        Set(ByVal Value As String)
            oRecord.XXXsInvNum = Value
        End Set
    End Property

    Public Property lOrdNo() As Integer Implements IMTARBT.lOrdNo
        Get
            Return oRecord.lOrdNo
        End Get
        Set(ByVal Value As Integer)
            oRecord.lOrdNo = Value
        End Set
    End Property

    Public Property lInvNo() As Integer Implements IMTARBT.lInvNo
        Get
            Return oRecord.lInvNo
        End Get
        Set(ByVal Value As Integer)
            oRecord.lInvNo = Value
        End Set
    End Property

    Public Property sGMV() As String Implements IMTARBT.sGMV
        Get
            Return oRecord.sGMV
        End Get
        Set(ByVal Value As String)
            oRecord.sGMV = Value
        End Set
    End Property

    Public Property sWho() As String Implements IMTARBT.sWho
        Get
            Return oRecord.sWho
        End Get
        Set(ByVal Value As String)
            oRecord.sWho = Value
        End Set
    End Property

    Public Property sEvent() As String Implements IMTARBT.sEvent
        Get
            Return oRecord.sEvent
        End Get
        Set(ByVal Value As String)
            oRecord.sEvent = Value
        End Set
    End Property

    ''' <summary>
    ''' A Double, used alone as the key for SearchByKey2 and, after sWho, as the second part of the
    ''' SearchByKey3 key.
    ''' </summary>
    Public Property dtEvent() As Double Implements IMTARBT.dtEvent
        Get
            Return oRecord.dtEvent
        End Get
        Set(ByVal Value As Double)
            oRecord.dtEvent = Value
        End Set
    End Property

    ''' <summary>
    ''' Short, as is iMinVer, so values outside -32768 to 32767 fail at conversion before reaching
    ''' the record.
    ''' </summary>
    Public Property iMajVer() As Short Implements IMTARBT.iMajVer
        Get
            Return oRecord.iMajVer
        End Get
        Set(ByVal Value As Short)
            oRecord.iMajVer = Value
        End Set
    End Property

    Public Property iMinVer() As Short Implements IMTARBT.iMinVer
        Get
            Return oRecord.iMinVer
        End Get
        Set(ByVal Value As Short)
            oRecord.iMinVer = Value
        End Set
    End Property

    Public Property sProdVer() As String Implements IMTARBT.sProdVer
        Get
            Return oRecord.sProdVer
        End Get
        Set(ByVal Value As String)
            oRecord.sProdVer = Value
        End Set
    End Property

    Public Property sTrxRef() As String Implements IMTARBT.sTrxRef
        Get
            Return oRecord.sTrxRef
        End Get
        Set(ByVal Value As String)
            oRecord.sTrxRef = Value
        End Set
    End Property

    Public Property sUnused() As String Implements IMTARBT.sUnused
        Get
            Return oRecord.sUnused
        End Get
        Set(ByVal Value As String)
            oRecord.sUnused = Value
        End Set
    End Property
#End Region

#Region "MTARBT Methods"

    ''' <summary>
    ''' True only when the manager's Length matches oRecord.RecordLength; for example, 200 against
    ''' 196 returns False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTARBT.RecordLengthIsValid
        If (Manager.Length = oRecord.RecordLength) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Returns the last error code from the file operation
    ''' </summary>
    ''' <returns>integer</returns>
    Public Function GetLastError() As Integer Implements IMTARBT.GetLastError
        ' Gives the manager's code, the only detail available when a Boolean method here returns
        ' False.
        Return Manager.GetLastError()
    End Function

    ''' <summary>
    ''' The copy has a fresh manager from its constructor, and Open is not called on it here; only
    ''' record data is carried over.
    ''' </summary>
    Public Function Clone() As IMTARBT Implements IMTARBT.Clone
        Dim newTable As New MTARBT
        ' oData.SetBytes fills the new record in place instead of replacing oRecord, so the copy
        ' keeps the record object its own manager gave it.
        newTable.oRecord.oData.SetBytes(Me.oRecord.oData)

        Return newTable
    End Function

    Public Function CRC() As Integer Implements IMTARBT.CRC
        ' Delegated to oRecord, so it reflects the current record after the last Find, Insert or
        ' property assignment.
        Return oRecord.CalculateCRC()
    End Function

#End Region

#Region " Table Management operations"
    ''' <summary>
    ''' TableName, Count and Length are read from the manager on every access.
    ''' </summary>
    Public ReadOnly Property TableName() As String Implements IMTARBT.TableName
        Get
            TableName = Manager.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTARBT.Count
        Get
            Count = Manager.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTARBT.Length
        Get
            Length = Manager.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTARBT.ReIndex
        ReIndex = Manager.ReIndex()
    End Function

    Public Function Open(ByVal DataPath As String, _
                        Optional ByVal FileName As String = "", _
                        Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                        Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTARBT.Open

        ' Arguments reach the manager unchanged; OpenMode defaults to btrOpen.Normal and TrxID to
        ' eTrxIDs.eTrxNone.
        Open = Manager.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTARBT.Close
        ' oRecord is kept, so after Close the properties still show the last record.
        Close = Manager.Close()
    End Function

#End Region

#Region " Seek methods"

    ''' <summary>
    ''' Only hands lId to the manager; oRecord does not change until a Find re-reads it.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lId As Integer) Implements IMTARBT.SearchByKey0
        Manager.SearchByKey0(lId)
    End Sub
    ''' <summary>
    ''' Alias of SearchByKey0; both call Manager.SearchByKey0.
    ''' </summary>
    Public Sub SearchById(ByVal lId As Integer) Implements IMTARBT.SearchById
        Manager.SearchByKey0(lId)
    End Sub
    Public Sub PopulateKey0() Implements IMTARBT.PopulateKey0
        Manager.PopulateKey0()
    End Sub
    ''' <summary>
    ''' Passes lBatch and lInstanceID in that order as the parts of key 1; nothing is returned.
    ''' </summary>
    Public Sub SearchByKey1(ByVal lBatch As Integer, ByVal lInstanceID As Integer) Implements IMTARBT.SearchByKey1
        Manager.SearchByKey1(lBatch, lInstanceID)
    End Sub
    ''' <summary>
    ''' Alias of SearchByKey1 with the same argument order.
    ''' </summary>
    Public Sub SearchByBatchInstanceID(ByVal lBatch As Integer, ByVal lInstanceID As Integer) Implements IMTARBT.SearchByBatchInstanceID
        Manager.SearchByKey1(lBatch, lInstanceID)
    End Sub
    Public Sub PopulateKey1() Implements IMTARBT.PopulateKey1
        Manager.PopulateKey1()
    End Sub
    ''' <summary>
    ''' Key 2 takes the Double dtEvent alone.
    ''' </summary>
    Public Sub SearchByKey2(ByVal dtEvent As Double) Implements IMTARBT.SearchByKey2
        Manager.SearchByKey2(dtEvent)
    End Sub
    ''' <summary>
    ''' Alias of SearchByKey2.
    ''' </summary>
    Public Sub SearchBytEvent(ByVal dtEvent As Double) Implements IMTARBT.SearchBytEvent
        Manager.SearchByKey2(dtEvent)
    End Sub
    Public Sub PopulateKey2() Implements IMTARBT.PopulateKey2
        Manager.PopulateKey2()
    End Sub
    ''' <summary>
    ''' Key 3 takes sWho first, then dtEvent; swapping them changes the key being sought.
    ''' </summary>
    Public Sub SearchByKey3(ByVal sWho As String, ByVal dtEvent As Double) Implements IMTARBT.SearchByKey3
        Manager.SearchByKey3(sWho, dtEvent)
    End Sub
    ''' <summary>
    ''' Alias of SearchByKey3 with the same argument order.
    ''' </summary>
    Public Sub SearchByWhotEvent(ByVal sWho As String, ByVal dtEvent As Double) Implements IMTARBT.SearchByWhotEvent
        Manager.SearchByKey3(sWho, dtEvent)
    End Sub
    ''' <summary>
    ''' Forwards with no arguments; oRecord is not re-read.
    ''' </summary>
    Public Sub PopulateKey3() Implements IMTARBT.PopulateKey3
        Manager.PopulateKey3()
    End Sub
#End Region

#Region " Find methods"

    ''' <summary>
    ''' LockType defaults to btrLock.None. oRecord is re-read even when the result is False, so
    ''' check the Boolean before using the properties.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBT.FindLessOrEqual

        FindLessOrEqual = Manager.FindLessOrEqual(LockType)

        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBT_PROPERTIES)

    End Function

    ''' <summary>
    ''' The manager's result is stored first, and oRecord is then refreshed regardless of it.
    ''' </summary>
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBT.FindLessThan

        FindLessThan = Manager.FindLessThan(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBT_PROPERTIES)

    End Function

    ''' <summary>
    ''' Same manager-then-refresh order as FindLessOrEqual.
    ''' </summary>
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBT.FindLast

        FindLast = Manager.FindLast(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBT_PROPERTIES)

    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBT.FindPrevious
        FindPrevious = Manager.FindPrevious(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBT_PROPERTIES)

    End Function

    ''' <summary>
    ''' A failed exact match still replaces oRecord with whatever the manager then holds.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBT.FindExact
        FindExact = Manager.FindExact(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBT_PROPERTIES)

    End Function

    ''' <summary>
    ''' Returns the manager's Boolean after re-reading oRecord.
    ''' </summary>
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBT.FindNext
        FindNext = Manager.FindNext(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBT_PROPERTIES)

    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBT.FindFirst
        FindFirst = Manager.FindFirst(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBT_PROPERTIES)

    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBT.FindNearest
        FindNearest = Manager.FindNearest(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBT_PROPERTIES)

    End Function
#End Region

#Region " Insert/update methods"

    ''' <summary>
    ''' Writes through the manager without re-reading oRecord, so the properties keep the values set
    ''' before the call.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTARBT.Update
        Update = Manager.Update()
    End Function

    Public Function Insert() As Boolean Implements IMTARBT.Insert
        ' Inserts this instance's own record by passing itself as the source table.
        Insert = Me.InsertFromSimilarTable(Me)
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTARBT) As Boolean Implements IMTARBT.InsertFromSimilarTable
        ' A clone of Table's record is set on this manager, so Table's own fields are not assigned
        ' here.
        Call Manager.SetRecord(Table.oRecord.Clone())
        ' Calls Manager.Insert and keeps its result; oRecord is re-read only afterwards.
        InsertFromSimilarTable = Manager.Insert
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBT_PROPERTIES)

    End Function
#End Region

#Region " Delete methods"

    Public Function Zap() As Boolean Implements IMTARBT.Zap
        ' Returns the manager's result; oRecord is not touched, so the properties still show the
        ' last loaded values.
        Zap = Manager.Zap()
    End Function

#End Region

End Class
