''' <summary>
''' Summary of MTARBN.
''' </summary>
Public Class MTARBN
    Implements IMTARBN

    ''' <summary>
    ''' Each instance creates its own Manager in the constructor and never replaces it.
    ''' </summary>
    Private Manager As CMTARBN_DAO
    ''' <summary>
    ''' Replaced after every Find and Insert, so code in this assembly must not keep an earlier
    ''' oRecord reference.
    ''' </summary>
    Friend oRecord As CMTARBN_PROPERTIES

    Public Sub New()
        MyBase.New()

        ' Any failure creating the Manager, or casting its record, propagates to the caller.
        Try
            Manager = New CMTARBN_DAO
            oRecord = CType(Manager.GetRecord(), CMTARBN_PROPERTIES)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#Region "MTARBN Properties"
    ''' <summary>
    ''' Properties only touch oRecord. A set makes no call on Manager.
    ''' </summary>
    Public Property lId() As Integer Implements IMTARBN.lId
        Get
            Return oRecord.lId
        End Get
        Set(ByVal Value As Integer)
            oRecord.lId = Value
        End Set
    End Property

    Public Property sNotes() As String Implements IMTARBN.sNotes
        Get
            Return oRecord.sNotes
        End Get
        Set(ByVal Value As String)
            oRecord.sNotes = Value
        End Set
    End Property
#End Region

#Region "MTARBN Methods"

    ''' <summary>
    ''' True only when the length Manager reports equals the size this layout declares.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTARBN.RecordLengthIsValid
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
    Public Function GetLastError() As Integer Implements IMTARBN.GetLastError
        Return Manager.GetLastError()
    End Function

    ''' <summary>
    ''' The copy has a new, unopened Manager. Only oData is passed across through SetBytes.
    ''' </summary>
    Public Function Clone() As IMTARBN Implements IMTARBN.Clone
        Dim newTable As New MTARBN
        newTable.oRecord.oData.SetBytes(Me.oRecord.oData)

        Return newTable
    End Function

    Public Function CRC() As Integer Implements IMTARBN.CRC
        Return oRecord.CalculateCRC()
    End Function

#End Region

#Region " Table Management operations"
    Public ReadOnly Property TableName() As String Implements IMTARBN.TableName
        Get
            TableName = Manager.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTARBN.Count
        Get
            Count = Manager.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTARBN.Length
        Get
            Length = Manager.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTARBN.ReIndex
        ReIndex = Manager.ReIndex()
    End Function

    Public Function Open(ByVal DataPath As String, _
                        Optional ByVal FileName As String = "", _
                        Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                        Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTARBN.Open

        Open = Manager.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTARBN.Close
        Close = Manager.Close()
    End Function

#End Region

#Region " Seek methods"

    ''' <summary>
    ''' Key 0 is lId alone. SearchById is the same call.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lId As Integer) Implements IMTARBN.SearchByKey0
        Manager.SearchByKey0(lId)
    End Sub
    Public Sub SearchById(ByVal lId As Integer) Implements IMTARBN.SearchById
        Manager.SearchByKey0(lId)
    End Sub
    Public Sub PopulateKey0() Implements IMTARBN.PopulateKey0
        Manager.PopulateKey0()
    End Sub
#End Region

#Region " Find methods"

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBN.FindLessOrEqual

        ' oRecord is refreshed below whether or not the find succeeded, so check the result before
        ' reading sNotes.
        FindLessOrEqual = Manager.FindLessOrEqual(LockType)

        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBN_PROPERTIES)

    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBN.FindLessThan

        FindLessThan = Manager.FindLessThan(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBN_PROPERTIES)

    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBN.FindLast

        FindLast = Manager.FindLast(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBN_PROPERTIES)

    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBN.FindPrevious
        FindPrevious = Manager.FindPrevious(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBN_PROPERTIES)

    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBN.FindExact
        FindExact = Manager.FindExact(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBN_PROPERTIES)

    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBN.FindNext
        FindNext = Manager.FindNext(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBN_PROPERTIES)

    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBN.FindFirst
        FindFirst = Manager.FindFirst(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBN_PROPERTIES)

    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBN.FindNearest
        FindNearest = Manager.FindNearest(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBN_PROPERTIES)

    End Function
#End Region

#Region " Insert/update methods"

    ''' <summary>
    ''' Unlike Find and Insert, Update leaves oRecord as it is.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTARBN.Update
        Update = Manager.Update()
    End Function

    Public Function Insert() As Boolean Implements IMTARBN.Insert
        Insert = Me.InsertFromSimilarTable(Me)
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTARBN) As Boolean Implements IMTARBN.InsertFromSimilarTable
        ' Table may be Me, as in Insert. Only this instance's oRecord is refreshed afterwards.
        Call Manager.SetRecord(Table.oRecord.Clone())
        InsertFromSimilarTable = Manager.Insert
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBN_PROPERTIES)

    End Function
#End Region

#Region " Delete methods"

    ''' <summary>
    ''' Clears the whole table, not only the current record.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTARBN.Zap
        Zap = Manager.Zap()
    End Function

#End Region

End Class
