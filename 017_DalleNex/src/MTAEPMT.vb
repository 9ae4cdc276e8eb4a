Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the MTAEPMT table. The properties read and write the current record in mClass, and
''' database calls go through mFile.
''' </summary>
Public Class MTAEPMT
    Implements IMTAEPMT

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAEPMT

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAEPMTFile

    ' Properties
    Public Property lBatch() As Integer Implements IMTAEPMT.lBatch
        Get
            ' Reads the in-memory record in mClass, which the constructor, the last Find or the
            ' last Insert set; no file access happens here.
            lBatch = Me.mClass.lBatch
        End Get
        Set(ByVal Value As Integer)
            ' lBatch is the only value of key 0, which SearchByKey0 and SearchByBatch both search
            ' by.
            Me.mClass.lBatch = Value
        End Set
    End Property
    Public Property dPmtDate() As Integer Implements IMTAEPMT.dPmtDate
        Get
            ' An Integer date, and the fourth and last value of key 1.
            dPmtDate = Me.mClass.dPmtDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dPmtDate = Value
        End Set
    End Property
    Public Property lNLAcct() As Integer Implements IMTAEPMT.lNLAcct
        Get
            ' lNLAcct is the second value of key 1 and the first of key 3, each time followed by
            ' sNLDept.
            lNLAcct = Me.mClass.lNLAcct
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lNLAcct = Value
        End Set
    End Property
    Public Property sNLDept() As String Implements IMTAEPMT.sNLDept
        Get
            sNLDept = Me.mClass.sNLDept
        End Get
        Set(ByVal Value As String)
            Me.mClass.sNLDept = Value
        End Set
    End Property
    Public Property sStatus() As String Implements IMTAEPMT.sStatus
        Get
            ' sStatus is the first of the four values of key 1.
            sStatus = Me.mClass.sStatus
        End Get
        Set(ByVal Value As String)
            Me.mClass.sStatus = Value
        End Set
    End Property
    ''' <summary>
    ''' MarshalAs makes COM callers receive this Decimal as an OLE CURRENCY, a 64-bit integer scaled
    ''' to four decimal places.
    ''' </summary>
    Public Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAEPMT.cAmt
        Get
            cAmt = Me.mClass.cAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cAmt = Value
        End Set
    End Property
    Public Property sCode() As String Implements IMTAEPMT.sCode
        Get
            ' sCode is the only value of key 2, which SearchByKey2 and SearchByCode search by.
            sCode = Me.mClass.sCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCode = Value
        End Set
    End Property
    Public Property dSentOn() As Integer Implements IMTAEPMT.dSentOn
        Get
            ' Stored as an Integer rather than a DateTime, as are dOnHoldOn and dCreatedOn, so
            ' converting these is left to callers.
            dSentOn = Me.mClass.dSentOn
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dSentOn = Value
        End Set
    End Property
    Public Property sSentBy() As String Implements IMTAEPMT.sSentBy
        Get
            sSentBy = Me.mClass.sSentBy
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSentBy = Value
        End Set
    End Property
    Public Property sOnHold() As String Implements IMTAEPMT.sOnHold
        Get
            ' A String rather than a Boolean; whatever text is set is stored as given.
            sOnHold = Me.mClass.sOnHold
        End Get
        Set(ByVal Value As String)
            Me.mClass.sOnHold = Value
        End Set
    End Property
    Public Property dOnHoldOn() As Integer Implements IMTAEPMT.dOnHoldOn
        Get
            dOnHoldOn = Me.mClass.dOnHoldOn
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dOnHoldOn = Value
        End Set
    End Property
    Public Property dCreatedOn() As Integer Implements IMTAEPMT.dCreatedOn
        Get
            dCreatedOn = Me.mClass.dCreatedOn
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dCreatedOn = Value
        End Set
    End Property
    Public Property sOnHoldBy() As String Implements IMTAEPMT.sOnHoldBy
        Get
            sOnHoldBy = Me.mClass.sOnHoldBy
        End Get
        Set(ByVal Value As String)
            Me.mClass.sOnHoldBy = Value
        End Set
    End Property
    Public Property sCreatedBy() As String Implements IMTAEPMT.sCreatedBy
        Get
            sCreatedBy = Me.mClass.sCreatedBy
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCreatedBy = Value
        End Set
    End Property

    ''' <summary>
    ''' The file object is created per instance, and its record buffer becomes mClass, so the
    ''' properties can be set before Open.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTAEPMTFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAEPMT.RecordLengthIsValid
        ' Compares the length the file object reports with the record class's length; for example,
        ' 96 against 96 gives True, and any difference gives False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAEPMT.GetLastError
        ' The Boolean results of Open, the Search-driven Finds and the writes carry no code, so
        ' the file object's last error is read here.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTAEPMT Implements IMTAEPMT.Clone
        ' The clone's constructor makes a separate file object, so the two instances share nothing
        ' but the copied record contents.
        Dim NewTable As New MTAEPMT
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAEPMT.CRC
        ' Worked out by the record class over the current mClass, so it follows whichever record
        ' was last loaded or set.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAEPMT.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAEPMT.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAEPMT.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAEPMT.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAEPMT.Open
        ' The optional arguments default to an empty FileName, btrOpen.Normal and
        ' eTrxIDs.eTrxNone, and each value reaches the file object unchanged.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAEPMT.Close
        ' Does not clear mClass, so the properties go on returning the last record after the file
        ' is closed.
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lBatch As Integer) Implements IMTAEPMT.SearchByKey0
        ' SearchByBatch below calls the same file method, so either name performs the key 0
        ' search.
        Me.mFile.SearchByKey0(lBatch)
    End Sub
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTAEPMT.SearchByBatch
        Me.mFile.SearchByKey0(lBatch)
    End Sub
    Public Sub PopulateKey0() Implements IMTAEPMT.PopulateKey0
        ' Takes no values, leaving key 0 to be built from the file object's own state, unlike
        ' SearchByKey0.
        Me.mFile.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal sStatus As String, ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dPmtDate As Integer) Implements IMTAEPMT.SearchByKey1
        ' Key 1 takes four values in the order status, account, department and payment date;
        ' SearchByStatusNLAcctNLDeptPmtDate forwards them in the same order.
        Me.mFile.SearchByKey1(sStatus, lNLAcct, sNLDept, dPmtDate)
    End Sub
    Public Sub SearchByStatusNLAcctNLDeptPmtDate(ByVal sStatus As String, ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dPmtDate As Integer) Implements IMTAEPMT.SearchByStatusNLAcctNLDeptPmtDate
        Me.mFile.SearchByKey1(sStatus, lNLAcct, sNLDept, dPmtDate)
    End Sub
    Public Sub PopulateKey1() Implements IMTAEPMT.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    Public Sub SearchByKey2(ByVal sCode As String) Implements IMTAEPMT.SearchByKey2
        ' SearchByCode forwards to this same method, so both search key 2 by code alone.
        Me.mFile.SearchByKey2(sCode)
    End Sub
    Public Sub SearchByCode(ByVal sCode As String) Implements IMTAEPMT.SearchByCode
        Me.mFile.SearchByKey2(sCode)
    End Sub
    Public Sub PopulateKey2() Implements IMTAEPMT.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub
    Public Sub SearchByKey3(ByVal lNLAcct As Integer, ByVal sNLDept As String) Implements IMTAEPMT.SearchByKey3
        ' Key 3 holds account then department, the same pair that sits in the middle of key 1.
        Me.mFile.SearchByKey3(lNLAcct, sNLDept)
    End Sub
    Public Sub SearchByNLAcctNLDept(ByVal lNLAcct As Integer, ByVal sNLDept As String) Implements IMTAEPMT.SearchByNLAcctNLDept
        Me.mFile.SearchByKey3(lNLAcct, sNLDept)
    End Sub
    Public Sub PopulateKey3() Implements IMTAEPMT.PopulateKey3
        ' Each of keys 0 to 3 has its own Populate method, and none of them takes values.
        Me.mFile.PopulateKey3()
    End Sub

    ''' <summary>
    ''' The Find methods take only a lock type, defaulting to btrLock.None, so the key they use is
    ''' whatever the file object holds from an earlier Search or Populate call.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAEPMT.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        ' Fetching mClass again after each Find, successful or not, keeps the properties reading
        ' the file object's buffer; every Find here does the same.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAEPMT.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAEPMT.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAEPMT.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAEPMT.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAEPMT.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAEPMT.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAEPMT.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTAEPMT.Update
        ' Unlike the Find and Insert methods, this does not fetch mClass again afterwards.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAEPMT.Insert
        ' Passes Me to InsertFromSimilarTable, so the values set through the properties are the
        ' ones written.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAEPMT) As Boolean Implements IMTAEPMT.InsertFromSimilarTable
        ' The Friend access on mClass lets this read another instance's record; passing a second
        ' MTAEPMT inserts that instance's current record into this file.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' mClass is fetched again after the insert whatever the result, so the properties then
        ' read the file object's buffer.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAEPMT.Zap
        ' Forwards to the file object and leaves mClass as it was.
        Zap = Me.mFile.Zap()
    End Function
End Class
