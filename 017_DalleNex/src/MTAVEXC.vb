' Exposes one record of a Btrieve file through four typed properties held in the mClass buffer,
' with mFile owning the file, its four keys and record movement. Each key has a SearchByKeyN
' method and a descriptively named alias that makes the identical call to mFile, plus a
' PopulateKeyN method. Only the Find methods and the insert path reassign mClass from
' mFile.ClassBuffer, so property values follow the record last fetched or written.
Option Strict Off
Option Explicit On

Public Class MTAVEXC
    Implements IMTAVEXC

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAVEXC

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAVEXCFile

    ' Properties
    Public Property dDate() As Integer Implements IMTAVEXC.dDate
        Get
            ' dDate is an Integer, not a Date or Double, and is passed through unchanged. The
            ' searches on keys 0, 2 and 3 take it in the same Integer form.
            dDate = Me.mClass.dDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dDate = Value
        End Set
    End Property
    Public Property lBatch() As Integer Implements IMTAVEXC.lBatch
        Get
            lBatch = Me.mClass.lBatch
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lBatch = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTAVEXC.sType
        Get
            sType = Me.mClass.sType
        End Get
        Set(ByVal Value As String)
            Me.mClass.sType = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTAVEXC.sDesc
        Get
            sDesc = Me.mClass.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDesc = Value
        End Set
    End Property

    Public Sub New()
        Try

            ' mClass comes from the file object, so mFile must exist first; both are set before
            ' any Open.
            Me.mFile = New MTAVEXCFile
            Me.mClass = Me.mFile.ClassBuffer()

        Catch ex As Exception
            ' Rethrows any failure from either step to the caller.
            Throw ex
        End Try
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAVEXC.RecordLengthIsValid
        ' Checks that the lengths match. For example, a file length of 64 with a buffer
        ' RecordLength of 64 gives True, and any difference gives False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAVEXC.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    ''' <summary>
    ''' The copy owns a new, unopened file object; only the buffer contents come across from this
    ''' instance.
    ''' </summary>
    Public Function Clone() As IMTAVEXC Implements IMTAVEXC.Clone
        Dim NewTable As MTAVEXC
        NewTable = New MTAVEXC
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAVEXC.CRC
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAVEXC.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAVEXC.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAVEXC.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAVEXC.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAVEXC.Open

        ' Returns mFile.Open's Boolean without reassigning mClass.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAVEXC.Close
        Close = Me.mFile.Close
    End Function
    ''' <summary>
    ''' Key 0 takes date then batch. SearchByDateBatch below is an alias with the same call.
    ''' </summary>
    Public Sub SearchByKey0(ByVal dDate As Integer, ByVal lBatch As Integer) Implements IMTAVEXC.SearchByKey0
        Me.mFile.SearchByKey0(dDate, lBatch)
    End Sub
    Public Sub SearchByDateBatch(ByVal dDate As Integer, ByVal lBatch As Integer) Implements IMTAVEXC.SearchByDateBatch
        Me.mFile.SearchByKey0(dDate, lBatch)
    End Sub
    Public Sub PopulateKey0() Implements IMTAVEXC.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    ''' <summary>
    ''' Key 1 searches on batch alone. SearchByBatch is its alias.
    ''' </summary>
    Public Sub SearchByKey1(ByVal lBatch As Integer) Implements IMTAVEXC.SearchByKey1
        Me.mFile.SearchByKey1(lBatch)
    End Sub
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTAVEXC.SearchByBatch
        Me.mFile.SearchByKey1(lBatch)
    End Sub
    Public Sub PopulateKey1() Implements IMTAVEXC.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    ''' <summary>
    ''' Key 2 extends key 0's date and batch with the type, in that order. SearchByDateBatchType is
    ''' its alias.
    ''' </summary>
    Public Sub SearchByKey2(ByVal dDate As Integer, ByVal lBatch As Integer, ByVal sType As String) Implements IMTAVEXC.SearchByKey2
        Me.mFile.SearchByKey2(dDate, lBatch, sType)
    End Sub
    Public Sub SearchByDateBatchType(ByVal dDate As Integer, ByVal lBatch As Integer, ByVal sType As String) Implements IMTAVEXC.SearchByDateBatchType
        Me.mFile.SearchByKey2(dDate, lBatch, sType)
    End Sub
    Public Sub PopulateKey2() Implements IMTAVEXC.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub
    ''' <summary>
    ''' Key 3 puts the type before the date, the reverse of key 2's order. SearchByTypeDate is its
    ''' alias.
    ''' </summary>
    Public Sub SearchByKey3(ByVal sType As String, ByVal dDate As Integer) Implements IMTAVEXC.SearchByKey3
        Me.mFile.SearchByKey3(sType, dDate)
    End Sub
    Public Sub SearchByTypeDate(ByVal sType As String, ByVal dDate As Integer) Implements IMTAVEXC.SearchByTypeDate
        Me.mFile.SearchByKey3(sType, dDate)
    End Sub
    Public Sub PopulateKey3() Implements IMTAVEXC.PopulateKey3
        Me.mFile.PopulateKey3()
    End Sub
    ''' <summary>
    ''' Every Find here returns mFile's Boolean and reassigns mClass afterwards, even on failure, so
    ''' the properties read the file's buffer after any Find.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVEXC.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVEXC.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVEXC.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVEXC.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVEXC.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVEXC.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVEXC.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVEXC.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTAVEXC.Update
        ' Update leaves mClass unchanged, unlike the Find and insert methods.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAVEXC.Insert
        ' Inserting this record uses the same path as inserting from another MTAVEXC, with Me as
        ' the source.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAVEXC) As Boolean Implements IMTAVEXC.InsertFromSimilarTable
        ' The file is handed the source buffer's Clone, not the source's mClass object, before
        ' Insert runs.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' Reassigned regardless of Insert's result, so properties show the file's buffer after the
        ' attempt.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAVEXC.Zap
        ' Returns mFile.Zap's Boolean; mClass is not reassigned.
        Zap = Me.mFile.Zap()
    End Function
End Class
