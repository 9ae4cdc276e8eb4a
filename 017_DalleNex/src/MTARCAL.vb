''' <summary>
''' Summary of MTARCAL.
''' </summary>
Public Class MTARCAL
    Implements IMTARCAL

    ''' <summary>
    ''' Each instance creates its own Manager in the constructor and never replaces it.
    ''' </summary>
    Private Manager As CMTARCAL_DAO
    ''' <summary>
    ''' Replaced after every Find and Insert, so code in this assembly must not keep an earlier
    ''' oRecord reference.
    ''' </summary>
    Friend oRecord As CMTARCAL_PROPERTIES

    Public Sub New()
        MyBase.New()

        ' A failure creating the Manager, or casting its record, propagates to the caller.
        Try
            Manager = New CMTARCAL_DAO
            oRecord = CType(Manager.GetRecord(), CMTARCAL_PROPERTIES)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#Region "MTARCAL Properties"
    ''' <summary>
    ''' Both properties only touch oRecord. A set makes no call on Manager.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTARCAL.lUniqueID
        Get
            Return oRecord.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            oRecord.lUniqueID = Value
        End Set
    End Property

    ''' <summary>
    ''' Integer, and the second part of key 0.
    ''' </summary>
    Public Property dPostDate() As Integer Implements IMTARCAL.dPostDate
        Get
            Return oRecord.dPostDate
        End Get
        Set(ByVal Value As Integer)
            oRecord.dPostDate = Value
        End Set
    End Property
#End Region

#Region "MTARCAL Methods"

    ''' <summary>
    ''' True only when the length Manager reports equals the size this layout declares.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTARCAL.RecordLengthIsValid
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
    Public Function GetLastError() As Integer Implements IMTARCAL.GetLastError
        Return Manager.GetLastError()
    End Function

    ''' <summary>
    ''' The copy has a new, unopened Manager. Only oData is passed across through SetBytes.
    ''' </summary>
    Public Function Clone() As IMTARCAL Implements IMTARCAL.Clone
        Dim newTable As New MTARCAL
        newTable.oRecord.oData.SetBytes(Me.oRecord.oData)

        Return newTable
    End Function

    Public Function CRC() As Integer Implements IMTARCAL.CRC
        Return oRecord.CalculateCRC()
    End Function

#End Region

#Region " Table Management operations"
    Public ReadOnly Property TableName() As String Implements IMTARCAL.TableName
        Get
            TableName = Manager.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTARCAL.Count
        Get
            Count = Manager.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTARCAL.Length
        Get
            Length = Manager.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTARCAL.ReIndex
        ReIndex = Manager.ReIndex()
    End Function

    Public Function Open(ByVal DataPath As String, _
                        Optional ByVal FileName As String = "", _
                        Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                        Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTARCAL.Open

        Open = Manager.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTARCAL.Close
        Close = Manager.Close()
    End Function

#End Region

#Region " Seek methods"

    ''' <summary>
    ''' Key 0 is lUniqueID followed by dPostDate, both Integer. SearchByUniqueIDPostDate is the same
    ''' call.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUniqueID As Integer, ByVal dPostDate As Integer) Implements IMTARCAL.SearchByKey0
        Manager.SearchByKey0(lUniqueID, dPostDate)
    End Sub
    Public Sub SearchByUniqueIDPostDate(ByVal lUniqueID As Integer, ByVal dPostDate As Integer) Implements IMTARCAL.SearchByUniqueIDPostDate
        Manager.SearchByKey0(lUniqueID, dPostDate)
    End Sub
    Public Sub PopulateKey0() Implements IMTARCAL.PopulateKey0
        Manager.PopulateKey0()
    End Sub
#End Region

#Region " Find methods"

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARCAL.FindLessOrEqual

        ' oRecord is refreshed below even when the find fails, so check the result before reading
        ' dPostDate.
        FindLessOrEqual = Manager.FindLessOrEqual(LockType)

        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARCAL_PROPERTIES)

    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARCAL.FindLessThan

        FindLessThan = Manager.FindLessThan(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARCAL_PROPERTIES)

    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARCAL.FindLast

        FindLast = Manager.FindLast(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARCAL_PROPERTIES)

    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARCAL.FindPrevious
        FindPrevious = Manager.FindPrevious(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARCAL_PROPERTIES)

    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARCAL.FindExact
        FindExact = Manager.FindExact(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARCAL_PROPERTIES)

    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARCAL.FindNext
        FindNext = Manager.FindNext(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARCAL_PROPERTIES)

    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARCAL.FindFirst
        FindFirst = Manager.FindFirst(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARCAL_PROPERTIES)

    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARCAL.FindNearest
        FindNearest = Manager.FindNearest(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARCAL_PROPERTIES)

    End Function
#End Region

#Region " Insert/update methods"

    ''' <summary>
    ''' Does not refresh oRecord, unlike Find and Insert.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTARCAL.Update
        Update = Manager.Update()
    End Function

    Public Function Insert() As Boolean Implements IMTARCAL.Insert
        ' Goes through InsertFromSimilarTable with Me, so oRecord is replaced after the insert.
        Insert = Me.InsertFromSimilarTable(Me)
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTARCAL) As Boolean Implements IMTARCAL.InsertFromSimilarTable
        ' Only this instance's oRecord is refreshed after the insert, even when Table is another
        ' instance.
        Call Manager.SetRecord(Table.oRecord.Clone())
        InsertFromSimilarTable = Manager.Insert
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARCAL_PROPERTIES)

    End Function
#End Region

#Region " Delete methods"

    ''' <summary>
    ''' Clears the whole table, not only the current record.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTARCAL.Zap
        Zap = Manager.Zap()
    End Function

#End Region

End Class
