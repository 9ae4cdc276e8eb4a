Option Strict Off
Option Explicit On

''' <summary>
''' Wraps the MTARLOG table. The properties read and write the current record in mClass, and
''' database calls go through mFile.
''' </summary>
Public Class MTARLOG
    Implements IMTARLOG

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTARLOG

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTARLOGFile

    ' Properties
    Public Property sSource() As String Implements IMTARLOG.sSource
        Get
            ' sSource is the first value taken by SearchByKey0, SearchByKey1 and SearchByKey2.
            sSource = Me.mClass.sSource
        End Get
        Set(ByVal Value As String)
            ' The setter changes only the record object in mClass; no mFile call happens here.
            Me.mClass.sSource = Value
        End Set
    End Property
    Public Property sRefCode() As String Implements IMTARLOG.sRefCode
        Get
            sRefCode = Me.mClass.sRefCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sRefCode = Value
        End Set
    End Property
    ''' <summary>
    ''' dDate is an Integer and is one of the values taken by SearchByKey1 and SearchByKey2, but not
    ''' by SearchByKey0.
    ''' </summary>
    Public Property dDate() As Integer Implements IMTARLOG.dDate
        Get
            dDate = Me.mClass.dDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dDate = Value
        End Set
    End Property
    Public Property lBatch() As Integer Implements IMTARLOG.lBatch
        Get
            lBatch = Me.mClass.lBatch
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lBatch = Value
        End Set
    End Property
    ''' <summary>
    ''' sDone appears only in SearchByKey2, where it comes second, between sSource and dDate.
    ''' </summary>
    Public Property sDone() As String Implements IMTARLOG.sDone
        Get
            sDone = Me.mClass.sDone
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDone = Value
        End Set
    End Property
    Public Property sTagCode() As String Implements IMTARLOG.sTagCode
        Get
            sTagCode = Me.mClass.sTagCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sTagCode = Value
        End Set
    End Property

    ''' <summary>
    ''' mFile is created first because mClass is obtained from it. Every property reads or writes
    ''' mClass, so they all depend on this constructor having run.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTARLOGFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTARLOG.RecordLengthIsValid
        ' Compares mFile's reported length with the record object's RecordLength. For example, 90
        ' against 90 gives True and 90 against 86 gives False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTARLOG.GetLastError
        ' The value comes from mFile, so it relates to the last mFile call made through this
        ' instance.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTARLOG Implements IMTARLOG.Clone
        ' NewTable gets its own mFile and record object from New. Only the record buffer contents
        ' of this instance are copied into it.
        Dim NewTable As New MTARLOG
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTARLOG.CRC
        ' The checksum is taken from the current record in mClass, which changes after every Find
        ' call.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTARLOG.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTARLOG.Count
        Get
            ' Count and Length are read from mFile, independent of the record loaded in mClass.
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTARLOG.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTARLOG.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTARLOG.Open
        ' Arguments pass through unchanged. When omitted, OpenMode is btrOpen.Normal and TrxID is
        ' eTrxIDs.eTrxNone.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTARLOG.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal sSource As String, ByVal sRefCode As String) Implements IMTARLOG.SearchByKey0
        ' This method and SearchBySourceRefCode are interchangeable; both call mFile.SearchByKey0
        ' with sSource and sRefCode. Neither refreshes mClass.
        Me.mFile.SearchByKey0(sSource, sRefCode)
    End Sub
    Public Sub SearchBySourceRefCode(ByVal sSource As String, ByVal sRefCode As String) Implements IMTARLOG.SearchBySourceRefCode
        Me.mFile.SearchByKey0(sSource, sRefCode)
    End Sub
    Public Sub PopulateKey0() Implements IMTARLOG.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal sSource As String, ByVal sRefCode As String, ByVal dDate As Integer) Implements IMTARLOG.SearchByKey1
        ' SearchByKey1 takes the same two values as SearchByKey0 plus dDate.
        ' SearchBySourceRefCodeDate forwards to the same mFile call.
        Me.mFile.SearchByKey1(sSource, sRefCode, dDate)
    End Sub
    Public Sub SearchBySourceRefCodeDate(ByVal sSource As String, ByVal sRefCode As String, ByVal dDate As Integer) Implements IMTARLOG.SearchBySourceRefCodeDate
        Me.mFile.SearchByKey1(sSource, sRefCode, dDate)
    End Sub
    Public Sub PopulateKey1() Implements IMTARLOG.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    Public Sub SearchByKey2(ByVal sSource As String, ByVal sDone As String, ByVal dDate As Integer, ByVal sRefCode As String) Implements IMTARLOG.SearchByKey2
        ' The argument order here is sSource, sDone, dDate, sRefCode, which differs from the order
        ' the properties are declared in. Positional callers must follow this order.
        ' SearchBySourceDoneDateRefCode forwards identically.
        Me.mFile.SearchByKey2(sSource, sDone, dDate, sRefCode)
    End Sub
    Public Sub SearchBySourceDoneDateRefCode(ByVal sSource As String, ByVal sDone As String, ByVal dDate As Integer, ByVal sRefCode As String) Implements IMTARLOG.SearchBySourceDoneDateRefCode
        Me.mFile.SearchByKey2(sSource, sDone, dDate, sRefCode)
    End Sub
    Public Sub PopulateKey2() Implements IMTARLOG.PopulateKey2
        ' PopulateKey0, PopulateKey1 and PopulateKey2 take no arguments and each forwards to the
        ' mFile method of the same name.
        Me.mFile.PopulateKey2()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARLOG.FindLessOrEqual
        ' The result is taken first, then mClass is reloaded from mFile even when the find returns
        ' False. After a miss, the properties read whatever buffer mFile returns.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARLOG.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARLOG.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARLOG.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARLOG.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARLOG.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        ' This follows the same order as every other Find method here: call mFile, then refresh
        ' mClass.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARLOG.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARLOG.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTARLOG.Update
        ' No buffer is handed to mFile before the call, and mClass is not reassigned afterward.
        ' This is unlike the insert path.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTARLOG.Insert
        ' Uses InsertFromSimilarTable with Me as the source, so the values come from this
        ' instance's own mClass.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTARLOG) As Boolean Implements IMTARLOG.InsertFromSimilarTable
        ' Table.mClass is reached through its Friend declaration, so the argument must be a
        ' concrete MTARLOG. mFile receives the result of Table.mClass.Clone rather than the field
        ' itself.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' mClass is taken back from mFile whether or not the insert succeeded, while Table's own
        ' mClass is not reassigned.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTARLOG.Zap
        ' The result of mFile.Zap is returned unchanged, and mClass is not reloaded afterward.
        Zap = Me.mFile.Zap()
    End Function
End Class
