' Gives IMTARBL callers one record of a keyed table, using the InteropServices import for the
' CURRENCY marshalling on cAmt and cRBal. The properties forward to the same-named fields of
' oRecord, and a CMTARBL_DAO manager performs opening, key searches, finds, inserts, updates and
' zaps. The class exposes one key, lId with lLine, through SearchByKey0 or its alias
' SearchByIdLine. After each Find and Insert, oRecord is re-read from the manager so the
' properties show what it holds. Update and Zap leave oRecord as it is.
Imports System.Runtime.InteropServices

''' <summary>
''' Summary of MTARBL.
''' </summary>
Public Class MTARBL
    Implements IMTARBL

    ''' <summary>
    ''' Built once in the constructor; every file operation, count and error code in this class goes
    ''' through it.
    ''' </summary>
    Private Manager As CMTARBL_DAO
    ''' <summary>
    ''' Friend so Clone and InsertFromSimilarTable can reach another instance's record. It is
    ''' reassigned after each Find and Insert, so earlier references may be stale.
    ''' </summary>
    Friend oRecord As CMTARBL_PROPERTIES

    ''' <summary>
    ''' Any failure creating the manager or casting its record is rethrown to the caller, so no
    ''' instance is produced.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Try
            Manager = New CMTARBL_DAO
            ' CType raises InvalidCastException if GetRecord returns another type; the same cast
            ' follows every Find and Insert.
            oRecord = CType(Manager.GetRecord(), CMTARBL_PROPERTIES)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#Region "MTARBL Properties"
    ''' <summary>
    ''' Each property forwards straight to the matching oRecord field with no checks of its own; lId
    ''' and lLine together are the key that SearchByKey0 takes.
    ''' </summary>
    Public Property lId() As Integer Implements IMTARBL.lId
        Get
            Return oRecord.lId
        End Get
        Set(ByVal Value As Integer)
            oRecord.lId = Value
        End Set
    End Property

    Public Property lLine() As Integer Implements IMTARBL.lLine
        Get
            Return oRecord.lLine
        End Get
        Set(ByVal Value As Integer)
            oRecord.lLine = Value
        End Set
    End Property

    Public Property lNLAcct() As Integer Implements IMTARBL.lNLAcct
        Get
            Return oRecord.lNLAcct
        End Get
        Set(ByVal Value As Integer)
            oRecord.lNLAcct = Value
        End Set
    End Property

    Public Property sNLDept() As String Implements IMTARBL.sNLDept
        Get
            Return oRecord.sNLDept
        End Get
        Set(ByVal Value As String)
            oRecord.sNLDept = Value
        End Set
    End Property

    Public Property sType() As String Implements IMTARBL.sType
        Get
            Return oRecord.sType
        End Get
        Set(ByVal Value As String)
            oRecord.sType = Value
        End Set
    End Property

    Public Property XXXsDesc() As String Implements IMTARBL.XXXsDesc
        Get
            Return oRecord.XXXsDesc
        End Get
        Set(ByVal Value As String)
            oRecord.XXXsDesc = Value
        End Set
    End Property

    ''' <summary>
    ''' Marshalled to COM as CURRENCY, a 64-bit integer scaled by 10,000, so 3.14159 crosses with
    ''' four decimals as 3.1416. cRBal below is marshalled the same way.
    ''' </summary>
    Public Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTARBL.cAmt
        Get
            Return oRecord.cAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            oRecord.cAmt = Value
        End Set
    End Property

    Public Property cRBal() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTARBL.cRBal
        Get
            Return oRecord.cRBal
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            oRecord.cRBal = Value
        End Set
    End Property

    Public Property sDesc() As String Implements IMTARBL.sDesc
        Get
            Return oRecord.sDesc
        End Get
        Set(ByVal Value As String)
            oRecord.sDesc = Value
        End Set
    End Property

    Public Property sUnused() As String Implements IMTARBL.sUnused
        Get
            Return oRecord.sUnused
        End Get
        Set(ByVal Value As String)
            oRecord.sUnused = Value
        End Set
    End Property
#End Region

#Region "MTARBL Methods"

    ''' <summary>
    ''' True only when the manager's Length equals oRecord.RecordLength; for example, 64 against 60
    ''' returns False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTARBL.RecordLengthIsValid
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
    Public Function GetLastError() As Integer Implements IMTARBL.GetLastError
        ' The only source of detail when one of the Boolean methods returns False.
        Return Manager.GetLastError()
    End Function

    ''' <summary>
    ''' The new instance gets its own manager from its constructor, and Open is not called on it
    ''' here; only the record bytes are carried over.
    ''' </summary>
    Public Function Clone() As IMTARBL Implements IMTARBL.Clone
        Dim newTable As New MTARBL
        ' Uses oData.SetBytes on the new record instead of assigning oRecord, so the copy keeps
        ' the record object its own manager handed out.
        newTable.oRecord.oData.SetBytes(Me.oRecord.oData)

        Return newTable
    End Function

    Public Function CRC() As Integer Implements IMTARBL.CRC
        ' Computed by oRecord over its current contents, so it changes after any Find, Insert or
        ' property assignment.
        Return oRecord.CalculateCRC()
    End Function

#End Region

#Region " Table Management operations"
    ''' <summary>
    ''' TableName, Count and Length are fetched from the manager on each read, with no caching.
    ''' </summary>
    Public ReadOnly Property TableName() As String Implements IMTARBL.TableName
        Get
            TableName = Manager.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTARBL.Count
        Get
            Count = Manager.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTARBL.Length
        Get
            Length = Manager.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTARBL.ReIndex
        ReIndex = Manager.ReIndex()
    End Function

    Public Function Open(ByVal DataPath As String, _
                        Optional ByVal FileName As String = "", _
                        Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                        Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTARBL.Open

        ' Arguments pass to the manager unchanged, with OpenMode defaulting to btrOpen.Normal and
        ' TrxID to eTrxIDs.eTrxNone.
        Open = Manager.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTARBL.Close
        ' oRecord stays as it was, so the properties still show the last record after closing.
        Close = Manager.Close()
    End Function

#End Region

#Region " Seek methods"

    ''' <summary>
    ''' Passes lId and lLine to the manager only; nothing is returned and oRecord is not refreshed
    ''' until a Find runs.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lId As Integer, ByVal lLine As Integer) Implements IMTARBL.SearchByKey0
        Manager.SearchByKey0(lId, lLine)
    End Sub
    ''' <summary>
    ''' Alias of SearchByKey0; both reach Manager.SearchByKey0.
    ''' </summary>
    Public Sub SearchByIdLine(ByVal lId As Integer, ByVal lLine As Integer) Implements IMTARBL.SearchByIdLine
        Manager.SearchByKey0(lId, lLine)
    End Sub
    Public Sub PopulateKey0() Implements IMTARBL.PopulateKey0
        Manager.PopulateKey0()
    End Sub
#End Region

#Region " Find methods"

    ''' <summary>
    ''' LockType defaults to btrLock.None. oRecord is replaced even when the find fails, so test the
    ''' result before reading properties.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBL.FindLessOrEqual

        FindLessOrEqual = Manager.FindLessOrEqual(LockType)

        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBL_PROPERTIES)

    End Function

    ''' <summary>
    ''' The manager's result is stored first, and oRecord is then re-read regardless of it.
    ''' </summary>
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBL.FindLessThan

        FindLessThan = Manager.FindLessThan(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBL_PROPERTIES)

    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBL.FindLast

        FindLast = Manager.FindLast(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBL_PROPERTIES)

    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBL.FindPrevious
        FindPrevious = Manager.FindPrevious(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBL_PROPERTIES)

    End Function

    ''' <summary>
    ''' A miss still re-reads oRecord, so the properties may change even when this returns False.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBL.FindExact
        FindExact = Manager.FindExact(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBL_PROPERTIES)

    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBL.FindNext
        FindNext = Manager.FindNext(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBL_PROPERTIES)

    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBL.FindFirst
        FindFirst = Manager.FindFirst(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBL_PROPERTIES)

    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBL.FindNearest
        FindNearest = Manager.FindNearest(LockType)
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBL_PROPERTIES)

    End Function
#End Region

#Region " Insert/update methods"

    ''' <summary>
    ''' oRecord is not re-read afterwards, unlike after Find and Insert.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTARBL.Update
        Update = Manager.Update()
    End Function

    Public Function Insert() As Boolean Implements IMTARBL.Insert
        ' Inserts this instance's own record by passing itself as the source.
        Insert = Me.InsertFromSimilarTable(Me)
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTARBL) As Boolean Implements IMTARBL.InsertFromSimilarTable
        ' A clone of Table's record goes to this manager, and Table's fields are not assigned
        ' here.
        Call Manager.SetRecord(Table.oRecord.Clone())
        ' Calls Manager.Insert and keeps its Boolean; oRecord is re-read only after the insert.
        InsertFromSimilarTable = Manager.Insert
        'retrieve the current record in the correct object because types can change when using Key() property
        oRecord = CType(Manager.GetRecord, CMTARBL_PROPERTIES)

    End Function
#End Region

#Region " Delete methods"

    Public Function Zap() As Boolean Implements IMTARBL.Zap
        ' Returns the manager's result and leaves oRecord untouched.
        Zap = Manager.Zap()
    End Function

#End Region

End Class
