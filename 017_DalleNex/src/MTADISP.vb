Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the payment dispute table (MTADISP). The properties read and write the current record in
''' mClass, and database calls go through mFile.
''' </summary>
Public Class MTADISP
    Implements IMTADISP

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTADISP

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTADISPFile

    ' Properties
    Public Property sCode() As String Implements IMTADISP.sCode
        Get
            ' Reads straight from mClass, so the value belongs to whichever record the
            ' constructor, the last Find or the last Insert left there; nothing is fetched from
            ' the file here.
            sCode = Me.mClass.sCode
        End Get
        Set(ByVal Value As String)
            ' Changes only the in-memory record; the file is not written until Update or Insert is
            ' called.
            Me.mClass.sCode = Value
        End Set
    End Property
    ''' <summary>
    ''' lBatch is the only value SearchByKey0 and SearchByBatch take, and the second argument of
    ''' SearchByKey1 and SearchByCodeBatch.
    ''' </summary>
    Public Property lBatch() As Integer Implements IMTADISP.lBatch
        Get
            lBatch = Me.mClass.lBatch
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lBatch = Value
        End Set
    End Property
    Public Property sNotes() As String Implements IMTADISP.sNotes
        Get
            sNotes = Me.mClass.sNotes
        End Get
        Set(ByVal Value As String)
            Me.mClass.sNotes = Value
        End Set
    End Property
    ''' <summary>
    ''' The date is held as an Integer rather than a DateTime, so callers do any conversion
    ''' themselves.
    ''' </summary>
    Public Property dDate() As Integer Implements IMTADISP.dDate
        Get
            dDate = Me.mClass.dDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dDate = Value
        End Set
    End Property
    Public Property sWho() As String Implements IMTADISP.sWho
        Get
            sWho = Me.mClass.sWho
        End Get
        Set(ByVal Value As String)
            Me.mClass.sWho = Value
        End Set
    End Property
    ''' <summary>
    ''' The MarshalAs attribute makes COM callers see this Decimal as an OLE CURRENCY, a scaled
    ''' 64-bit integer with four decimal places; the other currency properties below do the same.
    ''' </summary>
    Public Property cTransactionValue() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTADISP.cTransactionValue
        Get
            cTransactionValue = Me.mClass.cTransactionValue
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cTransactionValue = Value
        End Set
    End Property
    Public Property cOutstandingValue() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTADISP.cOutstandingValue
        Get
            cOutstandingValue = Me.mClass.cOutstandingValue
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cOutstandingValue = Value
        End Set
    End Property
    Public Property cDisputedAmount() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTADISP.cDisputedAmount
        Get
            cDisputedAmount = Me.mClass.cDisputedAmount
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cDisputedAmount = Value
        End Set
    End Property
    Public Property cLeftToPayAmount() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTADISP.cLeftToPayAmount
        Get
            cLeftToPayAmount = Me.mClass.cLeftToPayAmount
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cLeftToPayAmount = Value
        End Set
    End Property
    Public Property lVarNoteId() As Integer Implements IMTADISP.lVarNoteId
        Get
            lVarNoteId = Me.mClass.lVarNoteId
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lVarNoteId = Value
        End Set
    End Property
    Public Property lDisputeReasonID() As Integer Implements IMTADISP.lDisputeReasonID
        Get
            lDisputeReasonID = Me.mClass.lDisputeReasonID
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lDisputeReasonID = Value
        End Set
    End Property

    ''' <summary>
    ''' Each instance builds its own file object and takes that object's record buffer as mClass, so
    ''' the properties can be used before Open is called.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTADISPFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTADISP.RecordLengthIsValid
        ' True only when the length the file object reports equals the record class's own length;
        ' for example, 120 against 118 gives False, so the record layout and the file disagree.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTADISP.GetLastError
        ' The Boolean results of Open, the Find methods and the rest carry no error code, so after
        ' a False result the reason is read here from the file object.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTADISP Implements IMTADISP.Clone
        ' The new instance creates its own file object in its constructor, so the clone shares no
        ' file object with this one.
        Dim NewTable As New MTADISP
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTADISP.CRC
        ' Worked out by the record class over the current mClass, so after a Find the value
        ' reflects the record just read.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTADISP.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTADISP.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTADISP.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTADISP.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    ''' <summary>
    ''' The defaults are an empty FileName, btrOpen.Normal and eTrxIDs.eTrxNone, and all of them are
    ''' passed on unchanged to the file object.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTADISP.Open
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTADISP.Close
        Close = Me.mFile.Close
    End Function
    ''' <summary>
    ''' This is the key 0 search, and SearchByBatch below calls the same file method with the same
    ''' value, so the two can be used interchangeably.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lBatch As Integer) Implements IMTADISP.SearchByKey0
        Me.mFile.SearchByKey0(lBatch)
    End Sub
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTADISP.SearchByBatch
        Me.mFile.SearchByKey0(lBatch)
    End Sub
    ''' <summary>
    ''' Takes no values; the file object builds key 0 from its own state, unlike SearchByKey0, which
    ''' is given the batch explicitly.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTADISP.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    ''' <summary>
    ''' Key 1 is searched on code and batch together; SearchByCodeBatch forwards the same two values
    ''' in the same order.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sCode As String, ByVal lBatch As Integer) Implements IMTADISP.SearchByKey1
        Me.mFile.SearchByKey1(sCode, lBatch)
    End Sub
    Public Sub SearchByCodeBatch(ByVal sCode As String, ByVal lBatch As Integer) Implements IMTADISP.SearchByCodeBatch
        Me.mFile.SearchByKey1(sCode, lBatch)
    End Sub
    Public Sub PopulateKey1() Implements IMTADISP.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub

    ''' <summary>
    ''' The Find methods take only a lock type, so any key they use is state the file object already
    ''' holds, such as the state set by the Search and Populate methods.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADISP.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        ' mClass is fetched again after every Find, whether it succeeded or not, so the properties
        ' read the file object's buffer; each Find below repeats this step.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADISP.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' LockType defaults to btrLock.None, so a plain call requests no lock.
    ''' </summary>
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADISP.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADISP.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADISP.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADISP.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADISP.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADISP.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' Writes through the file object without fetching mClass again, unlike the Find and Insert
    ''' methods.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTADISP.Update
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTADISP.Insert
        ' Insert is InsertFromSimilarTable applied to this instance, so the values set through the
        ' properties are the ones written.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTADISP) As Boolean Implements IMTADISP.InsertFromSimilarTable
        ' Reads Table.mClass directly, which its Friend access allows; Insert passes Me, and other
        ' callers can pass a second MTADISP whose current record is to go into this file.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' mClass is fetched again after the insert, whether it succeeded or not, so this
        ' instance's properties then read the file object's buffer.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTADISP.Zap
        ' Forwards to the file object and leaves mClass as it was.
        Zap = Me.mFile.Zap()
    End Function
End Class
