Option Strict Off
Option Explicit On

''' <summary>
''' Wraps the card payment transaction table (MTAPTRN). The properties read and write the current
''' record in mClass, and database calls go through mFile.
''' </summary>
Public Class MTAPTRN
    Implements IMTAPTRN

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAPTRN

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAPTRNFile

    ' Properties
    Public Property lUniqueID() As Integer Implements IMTAPTRN.lUniqueID
        Get
            ' Each property reads mClass when it is called and keeps no copy of its own. After a
            ' Find method reassigns mClass, the same property returns the value from the new
            ' record. lUniqueID is the only field of key 0, which SearchByKey0 and
            ' SearchByUniqueID search.
            lUniqueID = Me.mClass.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            ' The setter changes only mClass. The table is written only by a later Update or
            ' Insert.
            Me.mClass.lUniqueID = Value
        End Set
    End Property
    ''' <summary>
    ''' lBatch is the only field of key 1. It is also the second field of key 2, after lResultCode.
    ''' </summary>
    Public Property lBatch() As Integer Implements IMTAPTRN.lBatch
        Get
            lBatch = Me.mClass.lBatch
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lBatch = Value
        End Set
    End Property
    ''' <summary>
    ''' lResultCode is the first field of key 2, so SearchByKey2 orders by result code first and by
    ''' batch second.
    ''' </summary>
    Public Property lResultCode() As Integer Implements IMTAPTRN.lResultCode
        Get
            lResultCode = Me.mClass.lResultCode
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lResultCode = Value
        End Set
    End Property
    Public Property sCardNo() As String Implements IMTAPTRN.sCardNo
        Get
            sCardNo = Me.mClass.sCardNo
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCardNo = Value
        End Set
    End Property
    Public Property sCardType() As String Implements IMTAPTRN.sCardType
        Get
            sCardType = Me.mClass.sCardType
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCardType = Value
        End Set
    End Property
    Public Property sVendorTrxGUID() As String Implements IMTAPTRN.sVendorTrxGUID
        Get
            sVendorTrxGUID = Me.mClass.sVendorTrxGUID
        End Get
        Set(ByVal Value As String)
            Me.mClass.sVendorTrxGUID = Value
        End Set
    End Property
    Public Property sAuthCode() As String Implements IMTAPTRN.sAuthCode
        Get
            sAuthCode = Me.mClass.sAuthCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sAuthCode = Value
        End Set
    End Property
    Public Property sStatus() As String Implements IMTAPTRN.sStatus
        Get
            sStatus = Me.mClass.sStatus
        End Get
        Set(ByVal Value As String)
            Me.mClass.sStatus = Value
        End Set
    End Property
    ''' <summary>
    ''' The value is held as a Double. It is the second field of key 3, after sUserCode.
    ''' </summary>
    Public Property dtTrxDateTime() As Double Implements IMTAPTRN.dtTrxDateTime
        Get
            dtTrxDateTime = Me.mClass.dtTrxDateTime
        End Get
        Set(ByVal Value As Double)
            Me.mClass.dtTrxDateTime = Value
        End Set
    End Property
    Public Property sWorkstationID() As String Implements IMTAPTRN.sWorkstationID
        Get
            sWorkstationID = Me.mClass.sWorkstationID
        End Get
        Set(ByVal Value As String)
            Me.mClass.sWorkstationID = Value
        End Set
    End Property
    ''' <summary>
    ''' sUserCode is the first field of key 3.
    ''' </summary>
    Public Property sUserCode() As String Implements IMTAPTRN.sUserCode
        Get
            sUserCode = Me.mClass.sUserCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUserCode = Value
        End Set
    End Property
    Public Property sProtxTrxGUID() As String Implements IMTAPTRN.sProtxTrxGUID
        Get
            sProtxTrxGUID = Me.mClass.sProtxTrxGUID
        End Get
        Set(ByVal Value As String)
            Me.mClass.sProtxTrxGUID = Value
        End Set
    End Property

    ''' <summary>
    ''' The file object must exist before ClassBuffer can be called on it, which sets the order of
    ''' these two lines. Because mClass comes from mFile and not from Open, the properties can be
    ''' used as soon as the object is built, before any file is opened.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTAPTRNFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAPTRN.RecordLengthIsValid
        ' The result is True only when the record length that mFile reports equals the length
        ' mClass expects. For example, a file length of 120 against a RecordLength of 116 gives
        ' False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAPTRN.GetLastError
        ' The Search subs return nothing, and Open, the Find methods, Update, Insert and Zap
        ' return only a Boolean. A numeric error code therefore has to be read here.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTAPTRN Implements IMTAPTRN.Clone
        ' New runs the constructor, so the copy gets its own MTAPTRNFile and does not share this
        ' object's.
        Dim NewTable As New MTAPTRN
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        ' The copy is returned as IMTAPTRN. InsertFromSimilarTable takes the concrete MTAPTRN, so
        ' a caller must cast the copy back before inserting from it.
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAPTRN.CRC
        ' The CRC is calculated from mClass as it stands now, so it includes setter changes that
        ' Update has not yet written.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAPTRN.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAPTRN.Count
        Get
            ' The count comes from mFile and does not depend on which record mClass holds.
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAPTRN.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAPTRN.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAPTRN.Open
        ' All four arguments, defaults included, are passed on unchanged. This method does no
        ' checking of DataPath or FileName.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAPTRN.Close
        Close = Me.mFile.Close
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchByUniqueID call the same mFile method. Neither returns a value, and
    ''' neither reassigns mClass.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTAPTRN.SearchByKey0
        Me.mFile.SearchByKey0(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTAPTRN.SearchByUniqueID
        Me.mFile.SearchByKey0(lUniqueID)
    End Sub
    Public Sub PopulateKey0() Implements IMTAPTRN.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    ''' <summary>
    ''' SearchByKey1 and SearchByBatch both go to mFile.SearchByKey1 with the same batch value.
    ''' </summary>
    Public Sub SearchByKey1(ByVal lBatch As Integer) Implements IMTAPTRN.SearchByKey1
        Me.mFile.SearchByKey1(lBatch)
    End Sub
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTAPTRN.SearchByBatch
        Me.mFile.SearchByKey1(lBatch)
    End Sub
    Public Sub PopulateKey1() Implements IMTAPTRN.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    ''' <summary>
    ''' The arguments follow the key 2 order: result code first, then batch.
    ''' </summary>
    Public Sub SearchByKey2(ByVal lResultCode As Integer, ByVal lBatch As Integer) Implements IMTAPTRN.SearchByKey2
        Me.mFile.SearchByKey2(lResultCode, lBatch)
    End Sub
    Public Sub SearchByResultCodeBatch(ByVal lResultCode As Integer, ByVal lBatch As Integer) Implements IMTAPTRN.SearchByResultCodeBatch
        Me.mFile.SearchByKey2(lResultCode, lBatch)
    End Sub
    Public Sub PopulateKey2() Implements IMTAPTRN.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub
    ''' <summary>
    ''' The date-time is passed as the same Double form that dtTrxDateTime uses.
    ''' </summary>
    Public Sub SearchByKey3(ByVal sUserCode As String, ByVal dtTrxDateTime As Double) Implements IMTAPTRN.SearchByKey3
        Me.mFile.SearchByKey3(sUserCode, dtTrxDateTime)
    End Sub
    ''' <summary>
    ''' This method takes its name from the key fields and calls mFile.SearchByKey3, the same as
    ''' SearchByKey3.
    ''' </summary>
    Public Sub SearchByUserCodetTrxDateTime(ByVal sUserCode As String, ByVal dtTrxDateTime As Double) Implements IMTAPTRN.SearchByUserCodetTrxDateTime
        Me.mFile.SearchByKey3(sUserCode, dtTrxDateTime)
    End Sub
    Public Sub PopulateKey3() Implements IMTAPTRN.PopulateKey3
        Me.mFile.PopulateKey3()
    End Sub

    ''' <summary>
    ''' Every Find method works the same way. It asks mFile to move with the given LockType, then
    ''' takes mClass again from mFile.ClassBuffer so the properties read the buffer after the move.
    ''' mClass is reassigned even when the move returns False, so check the Boolean before using the
    ''' properties.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPTRN.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPTRN.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPTRN.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPTRN.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPTRN.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPTRN.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPTRN.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPTRN.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' Update does not reassign mClass, unlike the Find methods and InsertFromSimilarTable.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAPTRN.Update
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAPTRN.Insert
        ' Insert passes Me to InsertFromSimilarTable, so this object's own record is cloned into
        ' mFile and inserted.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAPTRN) As Boolean Implements IMTAPTRN.InsertFromSimilarTable
        ' Table.mClass can be read here because mClass is declared Friend. mFile receives a clone
        ' of it, not Table's own mClass object.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' After the insert, mClass is taken from mFile again. This object then shows the file's
        ' buffer, even when Table was a different MTAPTRN.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAPTRN.Zap
        ' Zap does not reassign mClass.
        Zap = Me.mFile.Zap()
    End Function
End Class
