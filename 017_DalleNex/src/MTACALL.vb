' Presents baseMTACALL through the IMTACALL interface, with properties for call ID, date, time,
' batch, call type, code and note fields. Every property reads or writes the cTACALL in _tableDef,
' which is taken from the base at construction and again after each Find and insert. Records can
' be located by call ID, by call type, code, date and time, or by batch, date and time; those
' searches and the remaining file operations are forwarded unchanged. Clone hands a copy of the
' record buffer to a freshly built instance.
Option Strict Off
Option Explicit On

Imports DalleNex.DRANOVANConstants
Imports Btrieve

Public Class MTACALL
    Implements IMTACALL

    ''' <summary>
    ''' Base handle behind every file call; it is created in the constructor and never exposed.
    ''' </summary>
    Private _mtacall As baseMTACALL
    ''' <summary>
    ''' Friend so that Clone and InsertFromSimilarTable can reach another instance's definition; it
    ''' must stay in step with the base's definition.
    ''' </summary>
    Friend _tableDef As cTACALL

    ''' <summary>
    ''' If the base cannot be built, the exception is rethrown to the caller.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Try
            _mtacall = New baseMTACALL
            ' Starting from the base's definition allows the fields to be filled before any Find,
            ' as Insert requires.
            _tableDef = _mtacall._tableDef
        Catch ex As Exception
            Throw ex

        End Try

    End Sub

    '===================================================================================
    '     PUBLIC Properties
    '===================================================================================
    Public Property lCallId() As Integer Implements IMTACALL.lCallId
        Get
            ' lCallId alone is the key used by SearchByKey0 and SearchByCallId. This property and
            ' all the others only read or write _tableDef.
            Return _tableDef.lCallId
        End Get
        Set(ByVal value As Integer)
            _tableDef.lCallId = value
        End Set
    End Property

    Public Property dDate() As Integer Implements IMTACALL.dDate
        Get
            ' dDate and tTime are plain Integer values in cTACALL's encoding. They form the
            ' trailing parts of both SearchByKey1 and SearchByKey2, so calls sharing a type and
            ' code, or a batch, come back in date and time order within that key.
            Return _tableDef.dDate
        End Get
        Set(ByVal value As Integer)
            _tableDef.dDate = value
        End Set
    End Property

    Public Property tTime() As Integer Implements IMTACALL.tTime
        Get
            Return _tableDef.tTime
        End Get
        Set(ByVal value As Integer)
            _tableDef.tTime = value
        End Set
    End Property

    Public Property lBatch() As Integer Implements IMTACALL.lBatch
        Get
            Return _tableDef.lBatch
        End Get
        Set(ByVal value As Integer)
            _tableDef.lBatch = value
        End Set
    End Property

    ''' <summary>
    ''' sCallType and sCode are the leading parts of SearchByKey1.
    ''' </summary>
    Public Property sCallType() As String Implements IMTACALL.sCallType
        Get
            Return _tableDef.sCallType
        End Get
        Set(ByVal value As String)
            _tableDef.sCallType = value
        End Set
    End Property

    Public Property sCode() As String Implements IMTACALL.sCode
        Get
            Return _tableDef.sCode
        End Get
        Set(ByVal value As String)
            _tableDef.sCode = value
        End Set
    End Property

    Public Property sMethodType() As String Implements IMTACALL.sMethodType
        Get
            Return _tableDef.sMethodType
        End Get
        Set(ByVal value As String)
            _tableDef.sMethodType = value
        End Set
    End Property

    Public Property sWho() As String Implements IMTACALL.sWho
        Get
            Return _tableDef.sWho
        End Get
        Set(ByVal value As String)
            _tableDef.sWho = value
        End Set
    End Property

    Public Property sSpokeTo() As String Implements IMTACALL.sSpokeTo
        Get
            Return _tableDef.sSpokeTo
        End Get
        Set(ByVal value As String)
            _tableDef.sSpokeTo = value
        End Set
    End Property

    Public Property sNotes() As String Implements IMTACALL.sNotes
        Get
            Return _tableDef.sNotes
        End Get
        Set(ByVal value As String)
            _tableDef.sNotes = value
        End Set
    End Property

    Public Property sSubType() As String Implements IMTACALL.sSubType
        Get
            Return _tableDef.sSubType
        End Get
        Set(ByVal value As String)
            _tableDef.sSubType = value
        End Set
    End Property

    Public Property sProgram() As String Implements IMTACALL.sProgram
        Get
            Return _tableDef.sProgram
        End Get
        Set(ByVal value As String)
            _tableDef.sProgram = value
        End Set
    End Property

    ''' <summary>
    ''' lVarNoteId is stored and returned as given; nothing in this class looks it up.
    ''' </summary>
    Public Property lVarNoteId() As Integer Implements IMTACALL.lVarNoteId
        Get
            Return _tableDef.lVarNoteId
        End Get
        Set(ByVal value As Integer)
            _tableDef.lVarNoteId = value
        End Set
    End Property

    Public Property sUnused() As String Implements IMTACALL.sUnused
        Get
            Return _tableDef.sUnused
        End Get
        Set(ByVal value As String)
            _tableDef.sUnused = value
        End Set
    End Property

    '===================================================================================
    '     PUBLIC Functions
    '===================================================================================
    Public Function RecordLengthIsValid() As Boolean Implements IMTACALL.RecordLengthIsValid
        ' True only when the base's Length equals RecLen; for example, 400 against 400 is True and
        ' 398 against 400 is False.
        RecordLengthIsValid = _mtacall.Length = _tableDef.RecLen
    End Function

    Public Function GetLastError() As Integer Implements IMTACALL.GetLastError
        ' Returns the base's last error code unchanged.
        GetLastError = _mtacall.GetLastError

    End Function

    Public Function Clone() As IMTACALL Implements IMTACALL.Clone
        ' The new wrapper builds its own base and receives a copy of this buffer; it is not opened
        ' here.
        Dim newClone As New MTACALL
        newClone._tableDef._buffer.CopyFrom(_tableDef._buffer)
        Return newClone

    End Function

    Public Function CRC() As Integer Implements IMTACALL.CRC

        ' The CRC is taken from the current _tableDef.
        Return _tableDef.GetCRC
    End Function

    '===================================================================================
    '     BaseClass Properties that can be called
    '===================================================================================
    Public ReadOnly Property TableName() As String Implements IMTACALL.TableName
        Get
            ' TableName, Count and Length come from the base on every read.
            Return _mtacall.TableName

        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTACALL.Count
        Get
            Return _mtacall.Count

        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTACALL.Length
        Get
            Return _mtacall.Length

        End Get
    End Property

    '===================================================================================
    '     BaseClass Functions that can be called
    '===================================================================================
    Public Function ReIndex() As Boolean Implements IMTACALL.ReIndex
        Return _mtacall.ReIndex()

    End Function

    Public Function Open(ByVal DataPath As String,
                        Optional ByVal FileName As String = "",
                        Optional ByVal OpenMode As DRANOVANConstants.btrOpen = btrOpen.Normal,
                        Optional ByVal TrxID As DRANOVANConstants.eTrxIDs = DRANOVANConstants.eTrxIDs.eTrxNone) As Boolean Implements IMTACALL.Open
        ' All options pass through; the defaults are an empty FileName, btrOpen.Normal and
        ' eTrxNone.
        Return _mtacall.Open(DataPath, FileName, OpenMode, TrxID)

    End Function

    Public Function Close() As Boolean Implements IMTACALL.Close
        Return _mtacall.Close()

    End Function

    Public Sub SearchByKey0(ByVal lCallId As Integer) Implements IMTACALL.SearchByKey0
        ' Sends the call ID to the base; nothing is returned and _tableDef is not refreshed.
        _mtacall.SearchByKey0(lCallId)

    End Sub

    Public Sub SearchByCallId(ByVal lCallId As Integer) Implements IMTACALL.SearchByCallId
        ' Same base call as SearchByKey0.
        _mtacall.SearchByKey0(lCallId)

    End Sub

    Public Sub PopulateKey0() Implements IMTACALL.PopulateKey0
        ' Calls the base's SearchByKey0 overload that takes no arguments.
        _mtacall.SearchByKey0()

    End Sub

    Public Sub SearchByKey1(ByVal sCallType As String, ByVal sCode As String, ByVal dDate As Integer,
                            ByVal tTime As Integer) Implements IMTACALL.SearchByKey1
        ' The four parts go in type, code, date, time order; swapping date and time would search
        ' on different values.
        _mtacall.SearchByKey1(sCallType, sCode, dDate, tTime)

    End Sub

    Public Sub SearchByCallTypeCodeDateTime(ByVal sCallType As String, ByVal sCode As String, ByVal dDate As Integer,
                            ByVal tTime As Integer) Implements IMTACALL.SearchByCallTypeCodeDateTime
        ' Same call as SearchByKey1.
        _mtacall.SearchByKey1(sCallType, sCode, dDate, tTime)

    End Sub

    Public Sub PopulateKey1() Implements IMTACALL.PopulateKey1
        ' Calls the base's SearchByKey1 overload that takes no arguments.
        _mtacall.SearchByKey1()

    End Sub

    Public Sub SearchByKey2(ByVal lBatch As Integer, ByVal dDate As Integer, ByVal tTime As Integer) Implements IMTACALL.SearchByKey2
        ' Batch first, then date and time.
        _mtacall.SearchByKey2(lBatch, dDate, tTime)

    End Sub

    Public Sub SearchByBatchDateTime(ByVal lBatch As Integer, ByVal dDate As Integer, ByVal tTime As Integer) Implements IMTACALL.SearchByBatchDateTime
        _mtacall.SearchByKey2(lBatch, dDate, tTime)

    End Sub

    Public Sub PopulateKey2() Implements IMTACALL.PopulateKey2
        ' Calls the base's SearchByKey2 overload that takes no arguments.
        _mtacall.SearchByKey2()

    End Sub


    Public Function FindLessOrEqual(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTACALL.FindLessOrEqual
        ' LockType defaults to btrLock.None; the next line takes _tableDef again so the properties
        ' show the base's record.
        FindLessOrEqual = _mtacall.FindLessOrEqual(LockType)
        _tableDef = _mtacall._tableDef

    End Function

    Public Function FindLessThan(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTACALL.FindLessThan
        ' Same forwarding and refresh as FindLessOrEqual.
        FindLessThan = _mtacall.FindLessThan(LockType)
        _tableDef = _mtacall._tableDef

    End Function

    Public Function FindLast(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTACALL.FindLast
        ' Refreshed whether or not the find succeeds.
        FindLast = _mtacall.FindLast(LockType)
        _tableDef = _mtacall._tableDef

    End Function

    Public Function FindPrevious(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTACALL.FindPrevious
        ' The refresh keeps the properties aligned as the base steps back.
        FindPrevious = _mtacall.FindPrevious(LockType)
        _tableDef = _mtacall._tableDef

    End Function

    Public Function FindExact(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTACALL.FindExact
        ' Returns the exact-match result, then takes the definition again.
        FindExact = _mtacall.FindExact(LockType)
        _tableDef = _mtacall._tableDef

    End Function

    Public Function FindNext(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTACALL.FindNext
        ' Refreshing on each step lets a loop read the fields of every record it visits.
        FindNext = _mtacall.FindNext(LockType)
        _tableDef = _mtacall._tableDef

    End Function

    Public Function FindFirst(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTACALL.FindFirst
        ' Returns the base's result, then refreshes _tableDef.
        FindFirst = _mtacall.FindFirst(LockType)
        _tableDef = _mtacall._tableDef

    End Function

    Public Function FindNearest(Optional ByVal LockType As DRANOVANConstants.btrLock = DRANOVANConstants.btrLock.None) As Boolean Implements IMTACALL.FindNearest
        ' Same lock and refresh handling as the other Find methods.
        FindNearest = _mtacall.FindNearest(LockType)
        _tableDef = _mtacall._tableDef

    End Function

    Public Function Update() As Boolean Implements IMTACALL.Update
        ' _tableDef is not taken again after the update.
        Update = _mtacall.Update()

    End Function

    Public Function Insert() As Boolean Implements IMTACALL.Insert
        ' Passes Me, so local inserts and copies share one path.
        Insert = InsertFromSimilarTable(Me)

    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTACALL) As Boolean Implements IMTACALL.InsertFromSimilarTable
        ' The base gets the Clone of the source's definition before Insert; only Insert's result
        ' is returned.
        _mtacall.InsertFromSimilarTable(Table._tableDef.Clone)
        InsertFromSimilarTable = _mtacall.Insert
        ' Refreshed last so this wrapper shows the base's definition after the insert.
        _tableDef = _mtacall._tableDef

    End Function


    Public Function Zap() As Boolean Implements IMTACALL.Zap
        ' Forwarded unchanged; its effect belongs to the base.
        Zap = _mtacall.Zap()

    End Function
End Class
