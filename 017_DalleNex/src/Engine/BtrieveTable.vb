Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text
Imports Btrieve

''' <summary>
''' Base of the table engines: one Btrieve file of records of class R, its position block, the
''' current record buffer, the key set by the last search and the status of the last call. The
''' file is TableName.B in the data folder unless another name is given. Each key is a list of
''' record fields; key 0 takes no duplicates unless its fields begin a longer key (it is then a
''' shorter form of that key), the other keys do. Status codes are checked by
''' ErrorInfo.CheckErrorCode: 0 gives True, codes such as 4 (key not found) and 9 (end of file)
''' give False, and fatal codes such as 3, 5, 8 and 12 throw.
''' </summary>
Public MustInherit Class BtrieveTable(Of R As {BtrieveRecord, New})

    Private ReadOnly mTableName As String
    Private ReadOnly mKeys As String()()
    Private ReadOnly mPos(Btrv.PositionBlockSize - 1) As Byte
    Private mPath As String = ""
    Private mMode As btrOpen
    Private mOpen As Boolean
    Private mKey As Byte()
    Private mKeyNum As Short
    Private mStatus As Short

    ''' <summary>The current record buffer.</summary>
    Protected Buf As R

    ''' <summary>Each key is given as its field names separated by commas.</summary>
    Protected Sub New(ByVal tableName As String, ByVal ParamArray keys As String())
        mTableName = tableName
        mKeys = keys.Select(Function(k) k.Split(","c)).ToArray()
        Buf = New R
    End Sub

    Public ReadOnly Property TableName() As String
        Get
            Return mTableName
        End Get
    End Property

    Public Function GetLastError() As Integer
        Return mStatus
    End Function

    Private Function Check(ByVal status As Short, ByVal context As String) As Boolean
        mStatus = status
        Return ErrorInfo.CheckErrorCode(status, context, mTableName)
    End Function

    Private Function FilePath(ByVal DataPath As String, ByVal FileName As String) As String
        Return Path.Combine(DataPath, If(String.IsNullOrEmpty(FileName), mTableName & ".B", FileName))
    End Function

    Private Shared Function PathBytes(ByVal p As String) As Byte()
        Return Encoding.UTF8.GetBytes(p & ChrW(0))
    End Function

    Private Function KeyLength(ByVal n As Integer) As Integer
        Return mKeys(n).Sum(Function(f) Buf.Field(f).Size)
    End Function

    Private Function Btr(ByVal op As Integer, ByVal data As Byte(), ByVal key As Byte(), ByVal keyNum As Short) As Short
        Dim length As Integer = If(data Is Nothing, 0, data.Length)
        Return Btrv.BTRCALL(CShort(op), mPos, data, length, key, keyNum)
    End Function

    ''' <summary>Creates the file empty with this table's record length and keys; an existing file is kept.</summary>
    Public Function Create(ByVal DataPath As String, Optional ByVal FileName As String = "") As Boolean
        Return Check(Btr(btrOp.Create, CreateSpec(), PathBytes(FilePath(DataPath, FileName)), -1), "create")
    End Function

    Private Function CreateSpec() As Byte()
        Dim spec As New List(Of Byte)
        Dim count As Short = 0
        For k As Integer = 0 To mKeys.Length - 1
            For i As Integer = 0 To mKeys(k).Length - 1
                Dim f As BtrieveRecord.RecordField = Buf.Field(mKeys(k)(i))
                Dim flags As Short = CShort(If(i < mKeys(k).Length - 1, Btrv.Segmented, 0) Or If(AllowsDuplicates(k), Btrv.DuplicatesAllowed, 0))
                spec.AddRange(BitConverter.GetBytes(f.Offset))
                spec.AddRange(BitConverter.GetBytes(f.Size))
                spec.AddRange(BitConverter.GetBytes(flags))
                spec.Add(BtrieveRecord.KeyType(f))
                count += 1S
            Next
        Next
        spec.InsertRange(0, BitConverter.GetBytes(count))
        spec.InsertRange(0, BitConverter.GetBytes(Buf.RecordLength))
        Return spec.ToArray()
    End Function

    Private Function AllowsDuplicates(ByVal k As Integer) As Boolean
        Return k > 0 OrElse mKeys.Skip(1).Any(Function(other) other.Length > mKeys(0).Length AndAlso other.Take(mKeys(0).Length).SequenceEqual(mKeys(0)))
    End Function

    ''' <summary>Opens the file; a failure to open throws.</summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
        If mOpen Then Close()
        mPath = FilePath(DataPath, FileName)
        mMode = OpenMode
        mOpen = Check(Btr(btrOp.Open, Nothing, PathBytes(mPath), CShort(OpenMode)), "open")
        Return mOpen
    End Function

    ''' <summary>Closes the file; a table that is not open gives False (status 3).</summary>
    Public Function Close() As Boolean
        If Not mOpen Then
            mStatus = Btrv.FileNotOpen
            Return False
        End If
        mOpen = False
        Return Check(Btr(btrOp.Close, Nothing, Nothing, 0), "close")
    End Function

    ''' <summary>Sets the key for the next find from the values given (no values: from the current record).</summary>
    Public Sub SetKey(ByVal keyNum As Integer, ByVal ParamArray values As Object())
        mKeyNum = CShort(keyNum)
        If keyNum >= mKeys.Length Then
            mKey = Nothing
        ElseIf values.Length = 0 Then
            mKey = Buf.KeyOf(mKeys(keyNum))
        Else
            mKey = Buf.KeyFrom(mKeys(keyNum), values)
        End If
    End Sub

    ''' <summary>Sets the key for the next find from the fields of the current record.</summary>
    Public Sub PopulateKey(ByVal keyNum As Integer)
        SetKey(keyNum)
    End Sub

    ''' <summary>Reads a record by the current key; on success it becomes the current record buffer.</summary>
    Protected Function Read(ByVal op As btrOp, ByVal lockType As btrLock) As Boolean
        Dim rec As New R
        Dim data(rec.RecordLength - 1) As Byte
        Dim key As Byte() = Nothing
        If mKeyNum < mKeys.Length Then
            key = New Byte(KeyLength(mKeyNum) - 1) {}
            If mKey IsNot Nothing Then Array.Copy(mKey, key, Math.Min(mKey.Length, key.Length))
        End If
        Dim status As Short = Btr(op + lockType, data, key, mKeyNum)
        If status = 0 Then
            rec.FromBytes(data)
            Buf = rec
            mKey = key
        End If
        Return Check(status, op.ToString())
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        Return Read(btrOp.GetEqual, LockType)
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        Return Read(btrOp.GetNearest, LockType)
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        Return Read(btrOp.GetLessThan, LockType)
    End Function

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        Return Read(btrOp.GetLessThanOrEqual, LockType)
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        Return Read(btrOp.GetFirst, LockType)
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        Return Read(btrOp.GetLast, LockType)
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        Return Read(btrOp.GetNext, LockType)
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        Return Read(btrOp.GetPrevious, LockType)
    End Function

    Private Function Write(ByVal op As btrOp) As Boolean
        Dim key(KeyLength(If(mKeyNum < mKeys.Length, mKeyNum, 0S)) - 1) As Byte
        Dim status As Short = Btr(op, Buf.ToBytes(), key, mKeyNum)
        If status = 0 Then mKey = key
        Return Check(status, op.ToString())
    End Function

    ''' <summary>Inserts the current record buffer; a key 0 already in the file is refused (status 5).</summary>
    Public Function Insert() As Boolean
        Return Write(btrOp.Insert)
    End Function

    ''' <summary>Writes the current record buffer over the record last read.</summary>
    Public Function Update() As Boolean
        Return Write(btrOp.Update)
    End Function

    ''' <summary>Deletes the record last read.</summary>
    Public Function Delete() As Boolean
        Return Check(Btr(btrOp.Delete, Nothing, Nothing, mKeyNum), "delete")
    End Function

    ''' <summary>Deletes every record; the current record buffer is left as it is.</summary>
    Public Function Zap() As Boolean
        Do
            Dim status As Short = Btr(btrOp.GetFirst, New Byte(Buf.RecordLength - 1) {}, New Byte(KeyLength(0) - 1) {}, 0)
            If status = Btrv.EndOfFile Then Exit Do
            If status <> 0 Then Return Check(status, "zap")
            If Not Delete() Then Return False
        Loop
        mStatus = 0
        Return True
    End Function

    ''' <summary>Rebuilds the file with this table's keys, keeping its records.</summary>
    Public Function ReIndex() As Boolean
        Dim records As New List(Of Byte())
        Dim op As btrOp = btrOp.GetFirst
        Do
            Dim data(Buf.RecordLength - 1) As Byte
            Dim status As Short = Btr(op, data, New Byte(KeyLength(0) - 1) {}, 0)
            If status = Btrv.EndOfFile Then Exit Do
            If status <> 0 Then Return Check(status, "reindex")
            records.Add(data)
            op = btrOp.GetNext
        Loop
        If Not Close() Then Return False
        If Not Check(Btr(btrOp.Create, CreateSpec(), PathBytes(mPath), 0), "reindex") Then Return False
        mOpen = Check(Btr(btrOp.Open, Nothing, PathBytes(mPath), CShort(mMode)), "open")
        For Each data As Byte() In records
            If Not Check(Btr(btrOp.Insert, data, New Byte(KeyLength(0) - 1) {}, 0), "reindex") Then Return False
        Next
        Return mOpen
    End Function

    Private Function Stat(ByVal offset As Integer) As Integer
        Dim data(9) As Byte
        Check(Btr(btrOp.GetStat, data, Nothing, 0), "stat")
        Return BitConverter.ToInt32(data, offset)
    End Function

    ''' <summary>The number of records in the file.</summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return Stat(4)
        End Get
    End Property

    ''' <summary>The record length of the file, which RecordLengthIsValid compares with the record class.</summary>
    Public ReadOnly Property Length() As Integer
        Get
            Return Stat(0)
        End Get
    End Property

End Class
