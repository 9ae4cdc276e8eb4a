Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the MTARHDR table. The properties read and write the current record in mClass, and
''' database calls go through mFile.
''' </summary>
Public Class MTARHDR
    Implements IMTARHDR

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTARHDR

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTARHDRFile

    ' Properties
    Public Property lUniqueID() As Integer Implements IMTARHDR.lUniqueID
        Get
            ' Each property reads mClass when it is called and keeps no value of its own. When a
            ' Find method reassigns mClass, the next read returns the new record's value.
            ' lUniqueID is the only field of key 0, which SearchByKey0 and SearchByUniqueID
            ' search.
            lUniqueID = Me.mClass.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            ' Setting a property changes only mClass. Update or Insert is needed to write the
            ' change to the table.
            Me.mClass.lUniqueID = Value
        End Set
    End Property
    Public Property sSource() As String Implements IMTARHDR.sSource
        Get
            sSource = Me.mClass.sSource
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSource = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTARHDR.sType
        Get
            sType = Me.mClass.sType
        End Get
        Set(ByVal Value As String)
            Me.mClass.sType = Value
        End Set
    End Property
    Public Property sSubType() As String Implements IMTARHDR.sSubType
        Get
            sSubType = Me.mClass.sSubType
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSubType = Value
        End Set
    End Property
    Public Property sTrxRef() As String Implements IMTARHDR.sTrxRef
        Get
            sTrxRef = Me.mClass.sTrxRef
        End Get
        Set(ByVal Value As String)
            Me.mClass.sTrxRef = Value
        End Set
    End Property
    ''' <summary>
    ''' The return is marshalled to COM as Currency, with four decimal places. cMaxRCSLAmt is marked
    ''' the same way.
    ''' </summary>
    Public Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTARHDR.cAmt
        Get
            cAmt = Me.mClass.cAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cAmt = Value
        End Set
    End Property
    Public Property sCode() As String Implements IMTARHDR.sCode
        Get
            sCode = Me.mClass.sCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCode = Value
        End Set
    End Property
    ''' <summary>
    ''' iFromBankAcct and iToBankAcct are both Shorts, so each is limited to -32768 to 32767.
    ''' </summary>
    Public Property iFromBankAcct() As Short Implements IMTARHDR.iFromBankAcct
        Get
            iFromBankAcct = Me.mClass.iFromBankAcct
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iFromBankAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' iFrequency is a Short. It is the second field of key 2, after sStatus.
    ''' </summary>
    Public Property iFrequency() As Short Implements IMTARHDR.iFrequency
        Get
            iFrequency = Me.mClass.iFrequency
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iFrequency = Value
        End Set
    End Property
    Public Property iMethod() As Short Implements IMTARHDR.iMethod
        Get
            iMethod = Me.mClass.iMethod
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iMethod = Value
        End Set
    End Property
    ''' <summary>
    ''' dLastPosted and dNextDue are held as Integers. Of the two, only dNextDue is part of a key.
    ''' </summary>
    Public Property dLastPosted() As Integer Implements IMTARHDR.dLastPosted
        Get
            dLastPosted = Me.mClass.dLastPosted
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dLastPosted = Value
        End Set
    End Property
    ''' <summary>
    ''' dNextDue is the second field of key 1, after sStatus.
    ''' </summary>
    Public Property dNextDue() As Integer Implements IMTARHDR.dNextDue
        Get
            dNextDue = Me.mClass.dNextDue
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dNextDue = Value
        End Set
    End Property
    Public Property iToBankAcct() As Short Implements IMTARHDR.iToBankAcct
        Get
            iToBankAcct = Me.mClass.iToBankAcct
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iToBankAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' iTimesPosted and iTimesLeftToPost are separate fields in mClass. Nothing in this class keeps
    ''' them in step, so any link between them depends on the caller.
    ''' </summary>
    Public Property iTimesPosted() As Short Implements IMTARHDR.iTimesPosted
        Get
            iTimesPosted = Me.mClass.iTimesPosted
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iTimesPosted = Value
        End Set
    End Property
    Public Property iTimesLeftToPost() As Short Implements IMTARHDR.iTimesLeftToPost
        Get
            iTimesLeftToPost = Me.mClass.iTimesLeftToPost
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iTimesLeftToPost = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTARHDR.sDesc
        Get
            sDesc = Me.mClass.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDesc = Value
        End Set
    End Property
    ''' <summary>
    ''' sStatus is the first field of both key 1 and key 2, so a search on either key starts from a
    ''' status value.
    ''' </summary>
    Public Property sStatus() As String Implements IMTARHDR.sStatus
        Get
            sStatus = Me.mClass.sStatus
        End Get
        Set(ByVal Value As String)
            Me.mClass.sStatus = Value
        End Set
    End Property
    Public Property sIR35Trx() As String Implements IMTARHDR.sIR35Trx
        Get
            sIR35Trx = Me.mClass.sIR35Trx
        End Get
        Set(ByVal Value As String)
            Me.mClass.sIR35Trx = Value
        End Set
    End Property
    ''' <summary>
    ''' iFilterSourceID and iFilterTypeID are Shorts that pass straight through, like the other
    ''' Short fields here.
    ''' </summary>
    Public Property iFilterSourceID() As Short Implements IMTARHDR.iFilterSourceID
        Get
            iFilterSourceID = Me.mClass.iFilterSourceID
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iFilterSourceID = Value
        End Set
    End Property
    Public Property iFilterTypeID() As Short Implements IMTARHDR.iFilterTypeID
        Get
            iFilterTypeID = Me.mClass.iFilterTypeID
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iFilterTypeID = Value
        End Set
    End Property
    Public Property sProjectCode() As String Implements IMTARHDR.sProjectCode
        Get
            sProjectCode = Me.mClass.sProjectCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sProjectCode = Value
        End Set
    End Property
    Public Property iTrxType() As Short Implements IMTARHDR.iTrxType
        Get
            iTrxType = Me.mClass.iTrxType
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iTrxType = Value
        End Set
    End Property
    Public Property sMktCode() As String Implements IMTARHDR.sMktCode
        Get
            sMktCode = Me.mClass.sMktCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sMktCode = Value
        End Set
    End Property
    Public Property sDelCode() As String Implements IMTARHDR.sDelCode
        Get
            sDelCode = Me.mClass.sDelCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDelCode = Value
        End Set
    End Property
    Public Property sSlsp() As String Implements IMTARHDR.sSlsp
        Get
            sSlsp = Me.mClass.sSlsp
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSlsp = Value
        End Set
    End Property
    Public Property sIsRetailOrder() As String Implements IMTARHDR.sIsRetailOrder
        Get
            sIsRetailOrder = Me.mClass.sIsRetailOrder
        End Get
        Set(ByVal Value As String)
            Me.mClass.sIsRetailOrder = Value
        End Set
    End Property
    ''' <summary>
    ''' The return value is marshalled as Currency, like cAmt.
    ''' </summary>
    Public Property cMaxRCSLAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTARHDR.cMaxRCSLAmt
        Get
            cMaxRCSLAmt = Me.mClass.cMaxRCSLAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cMaxRCSLAmt = Value
        End Set
    End Property

    ''' <summary>
    ''' mFile is created first because mClass is taken from its buffer; swapping the lines would
    ''' call ClassBuffer on Nothing. A new MTARHDR can therefore have its properties set before Open
    ''' is called.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTARHDRFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTARHDR.RecordLengthIsValid
        ' The result is True only when mFile.Length matches mClass.RecordLength. For example, a
        ' file length of 256 against a RecordLength of 252 returns False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTARHDR.GetLastError
        ' The Search subs return nothing, and Open, the Find methods, Update, Insert and Zap
        ' return only a Boolean, so a numeric code has to be read here.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTARHDR Implements IMTARHDR.Clone
        ' Because New runs the constructor, the copy has its own MTARHDRFile and does not share
        ' this object's.
        Dim NewTable As New MTARHDR
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        ' The copy is returned as IMTARHDR. InsertFromSimilarTable takes the concrete MTARHDR, so
        ' a caller needs a cast to use the copy as its source.
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTARHDR.CRC
        ' The CRC reflects mClass as it is now, including setter changes that have not been
        ' written.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTARHDR.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTARHDR.Count
        Get
            ' The count is read from mFile and does not depend on which record mClass currently
            ' holds.
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTARHDR.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTARHDR.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTARHDR.Open
        ' All four arguments, defaults included, go to mFile.Open unchanged, with no checking
        ' here.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTARHDR.Close
        Close = Me.mFile.Close
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchByUniqueID reach the same mFile method. Neither returns a value or
    ''' reassigns mClass.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTARHDR.SearchByKey0
        Me.mFile.SearchByKey0(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTARHDR.SearchByUniqueID
        Me.mFile.SearchByKey0(lUniqueID)
    End Sub
    Public Sub PopulateKey0() Implements IMTARHDR.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    ''' <summary>
    ''' The arguments follow the key 1 order: status, then next-due value.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sStatus As String, ByVal dNextDue As Integer) Implements IMTARHDR.SearchByKey1
        Me.mFile.SearchByKey1(sStatus, dNextDue)
    End Sub
    ''' <summary>
    ''' This method takes its name from the key fields and calls mFile.SearchByKey1, the same as
    ''' SearchByKey1.
    ''' </summary>
    Public Sub SearchByStatusNextDue(ByVal sStatus As String, ByVal dNextDue As Integer) Implements IMTARHDR.SearchByStatusNextDue
        Me.mFile.SearchByKey1(sStatus, dNextDue)
    End Sub
    Public Sub PopulateKey1() Implements IMTARHDR.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    ''' <summary>
    ''' Key 2 starts with the same status field as key 1 but orders by iFrequency after it, not by
    ''' dNextDue.
    ''' </summary>
    Public Sub SearchByKey2(ByVal sStatus As String, ByVal iFrequency As Short) Implements IMTARHDR.SearchByKey2
        Me.mFile.SearchByKey2(sStatus, iFrequency)
    End Sub
    ''' <summary>
    ''' This method takes its name from the key fields and calls mFile.SearchByKey2, the same as
    ''' SearchByKey2.
    ''' </summary>
    Public Sub SearchByStatusFrequency(ByVal sStatus As String, ByVal iFrequency As Short) Implements IMTARHDR.SearchByStatusFrequency
        Me.mFile.SearchByKey2(sStatus, iFrequency)
    End Sub
    Public Sub PopulateKey2() Implements IMTARHDR.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub

    ''' <summary>
    ''' Every Find method passes LockType to mFile, then takes mClass again from mFile.ClassBuffer
    ''' so the properties read the buffer after the move. mClass is replaced whether the call
    ''' returns True or False, so test the result before reading values.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHDR.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHDR.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHDR.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHDR.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' FindExact keeps the same two steps as the other Find methods: the move on mFile, then the
    ''' reassignment of mClass.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHDR.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHDR.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHDR.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHDR.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTARHDR.Update
        ' mClass is not reassigned after Update.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTARHDR.Insert
        ' Insert passes Me, so this object's own mClass is cloned into mFile and inserted.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTARHDR) As Boolean Implements IMTARHDR.InsertFromSimilarTable
        ' Table.mClass is reachable because mClass is declared Friend. A clone of it, not Table's
        ' own object, becomes mFile's buffer.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' mClass is taken from mFile after the insert, so this object reflects the file's buffer
        ' whichever MTARHDR was the source.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTARHDR.Zap
        ' No reassignment of mClass follows Zap.
        Zap = Me.mFile.Zap()
    End Function
End Class
