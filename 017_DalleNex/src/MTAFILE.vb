Option Strict Off
Option Explicit On

''' <summary>
''' Wraps the attached file table (MTAFILE). The properties read and write the current record in
''' mClass, and database calls go through mFile.
''' </summary>
Public Class MTAFILE
    Implements IMTAFILE

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAFILE

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAFILEFile

    ' Properties
    Public Property lUniqueID() As Integer Implements IMTAFILE.lUniqueID
        Get
            ' Each property reads or writes whichever record object mClass points to at that
            ' moment. The constructor, every Find method and InsertFromSimilarTable rebind mClass,
            ' so a value set before one of those calls no longer shows through these properties
            ' afterwards.
            lUniqueID = Me.mClass.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lUniqueID = Value
        End Set
    End Property
    ''' <summary>
    ''' sKey is the first part of the key used by SearchByKey0 and SearchByKey2.
    ''' </summary>
    Public Property sKey() As String Implements IMTAFILE.sKey
        Get
            sKey = Me.mClass.sKey
        End Get
        Set(ByVal Value As String)
            Me.mClass.sKey = Value
        End Set
    End Property
    ''' <summary>
    ''' sCode is the second part of both SearchByKey0 and SearchByKey2.
    ''' </summary>
    Public Property sCode() As String Implements IMTAFILE.sCode
        Get
            sCode = Me.mClass.sCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCode = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTAFILE.sDesc
        Get
            sDesc = Me.mClass.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDesc = Value
        End Set
    End Property
    Public Property sLFName() As String Implements IMTAFILE.sLFName
        Get
            sLFName = Me.mClass.sLFName
        End Get
        Set(ByVal Value As String)
            Me.mClass.sLFName = Value
        End Set
    End Property
    Public Property sSFName() As String Implements IMTAFILE.sSFName
        Get
            sSFName = Me.mClass.sSFName
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSFName = Value
        End Set
    End Property
    Public Property sUser() As String Implements IMTAFILE.sUser
        Get
            sUser = Me.mClass.sUser
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUser = Value
        End Set
    End Property
    ''' <summary>
    ''' Held as a Double and passed through with no conversion in either direction. It is also the
    ''' third part of the key taken by SearchByKey2.
    ''' </summary>
    Public Property dtDateTime() As Double Implements IMTAFILE.dtDateTime
        Get
            dtDateTime = Me.mClass.dtDateTime
        End Get
        Set(ByVal Value As Double)
            Me.mClass.dtDateTime = Value
        End Set
    End Property
    Public Property sUnused() As String Implements IMTAFILE.sUnused
        Get
            sUnused = Me.mClass.sUnused
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUnused = Value
        End Set
    End Property

    Public Sub New()
        ' mFile must exist before mClass can be bound to its buffer, so these two lines cannot be
        ' swapped. The file itself is not opened here; that is left to Open.
        Me.mFile = New MTAFILEFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAFILE.RecordLengthIsValid
        ' True only when the two lengths match. For example, 200 and 200 gives True, while 200 and
        ' 196 gives False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAFILE.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTAFILE Implements IMTAFILE.Clone
        ' New runs the constructor, so the copy gets its own mFile and its own mClass rather than
        ' sharing this instance's.
        Dim NewTable As New MTAFILE
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAFILE.CRC
        ' Taken from the record mClass points to at call time; right after a Find, that is the
        ' record just fetched.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAFILE.TableName
        Get
            ' TableName, Count and Length only report what mFile returns and cannot be set through
            ' this class.
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAFILE.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAFILE.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAFILE.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAFILE.Open
        ' The optional arguments are passed on unchanged, so an omitted FileName reaches mFile as
        ' "" and an omitted TrxID as eTrxNone.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAFILE.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal sKey As String, ByVal sCode As String, ByVal sDesc As String) Implements IMTAFILE.SearchByKey0
        ' SearchByKey0 and SearchByKeyCodeDesc both call mFile.SearchByKey0 with the same
        ' arguments. Neither returns a result or rebinds mClass; only a following Find call
        ' refreshes mClass.
        Me.mFile.SearchByKey0(sKey, sCode, sDesc)
    End Sub
    Public Sub SearchByKeyCodeDesc(ByVal sKey As String, ByVal sCode As String, ByVal sDesc As String) Implements IMTAFILE.SearchByKeyCodeDesc
        Me.mFile.SearchByKey0(sKey, sCode, sDesc)
    End Sub
    Public Sub PopulateKey0() Implements IMTAFILE.PopulateKey0
        ' Takes no arguments and leaves mClass untouched; all of its work happens inside mFile.
        Me.mFile.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal lUniqueID As Integer) Implements IMTAFILE.SearchByKey1
        ' SearchByUniqueID is an alias for this method, since both go to mFile.SearchByKey1.
        Me.mFile.SearchByKey1(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTAFILE.SearchByUniqueID
        Me.mFile.SearchByKey1(lUniqueID)
    End Sub
    Public Sub PopulateKey1() Implements IMTAFILE.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    Public Sub SearchByKey2(ByVal sKey As String, ByVal sCode As String, ByVal dtDateTime As Double) Implements IMTAFILE.SearchByKey2
        ' SearchByKeyCodetDateTime is an alias for this method, since both go to
        ' mFile.SearchByKey2 with the same three values.
        Me.mFile.SearchByKey2(sKey, sCode, dtDateTime)
    End Sub
    Public Sub SearchByKeyCodetDateTime(ByVal sKey As String, ByVal sCode As String, ByVal dtDateTime As Double) Implements IMTAFILE.SearchByKeyCodetDateTime
        Me.mFile.SearchByKey2(sKey, sCode, dtDateTime)
    End Sub
    Public Sub PopulateKey2() Implements IMTAFILE.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFILE.FindLessOrEqual
        ' The Boolean comes straight from mFile. mClass is rebound on the next line whether the
        ' result is True or False, so after a failed find the properties show whatever mFile's
        ' buffer then holds. LockType defaults to btrLock.None.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFILE.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFILE.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFILE.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFILE.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFILE.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFILE.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFILE.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTAFILE.Update
        ' Nothing from this class is handed to mFile here; Update acts on the buffer mFile already
        ' holds. mClass was last bound to that buffer by the constructor, a Find or an insert.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAFILE.Insert
        ' Routing through InsertFromSimilarTable with Me gives a plain insert and a copy from
        ' another table a single code path.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAFILE) As Boolean Implements IMTAFILE.InsertFromSimilarTable
        ' The parameter is the concrete MTAFILE type because mClass is Friend. The source record
        ' is cloned before being set as mFile's buffer, so the caller's object is not the one
        ' handed over. When Table is Me, mClass is then rebound on the last line to mFile's buffer
        ' in place of the old object.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAFILE.Zap
        ' The result of mFile.Zap is returned unchanged.
        Zap = Me.mFile.Zap()
    End Function
End Class
