Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the VAT analysis table (MTARVAT). The properties read and write the current record in
''' mClass, and database calls go through mFile.
''' </summary>
Public Class MTARVAT
    Implements IMTARVAT

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTARVAT

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTARVATFile

    ' Properties
    Public Property lUniqueID() As Integer Implements IMTARVAT.lUniqueID
        Get
            ' mClass is reassigned by the constructor, by each Find method and by
            ' InsertFromSimilarTable. This getter reads the record object current at the time of
            ' the call.
            lUniqueID = Me.mClass.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            ' Only mClass changes here. The stored row changes only when Update or Insert is
            ' called afterwards.
            Me.mClass.lUniqueID = Value
        End Set
    End Property
    ''' <summary>
    ''' The Currency marshalling attribute exposes this Decimal to COM as an 8-byte integer scaled
    ''' by 10,000. Four decimal places survive, and 7.25 crosses as 72500.
    ''' </summary>
    Public Property cCostAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTARVAT.cCostAmt
        Get
            cCostAmt = Me.mClass.cCostAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cCostAmt = Value
        End Set
    End Property
    ''' <summary>
    ''' The string is passed through with no check of content or length, so any limit is left to
    ''' clsMTARVAT.
    ''' </summary>
    Public Property sYEN() As String Implements IMTARVAT.sYEN
        Get
            sYEN = Me.mClass.sYEN
        End Get
        Set(ByVal Value As String)
            Me.mClass.sYEN = Value
        End Set
    End Property
    Public Property sCountry() As String Implements IMTARVAT.sCountry
        Get
            sCountry = Me.mClass.sCountry
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCountry = Value
        End Set
    End Property
    Public Property sVATNum() As String Implements IMTARVAT.sVATNum
        Get
            sVATNum = Me.mClass.sVATNum
        End Get
        Set(ByVal Value As String)
            Me.mClass.sVATNum = Value
        End Set
    End Property
    ''' <summary>
    ''' This is marshalled as Currency like cCostAmt, so COM callers see the same four-decimal
    ''' fixed-point form.
    ''' </summary>
    Public Property cServAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTARVAT.cServAmt
        Get
            cServAmt = Me.mClass.cServAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cServAmt = Value
        End Set
    End Property
    ''' <summary>
    ''' The index x goes straight to cNetAmt in mClass with no bounds check in this wrapper, so any
    ''' range rule belongs to clsMTARVAT.
    ''' </summary>
    Public Property cNetAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTARVAT.cNetAmt
        Get
            cNetAmt = Me.mClass.cNetAmt(x)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cNetAmt(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' x is passed through unchanged in the same way as for cNetAmt. Callers that pair a net amount
    ''' with its VAT amount use the same index on both properties.
    ''' </summary>
    Public Property cVATAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTARVAT.cVATAmt
        Get
            cVATAmt = Me.mClass.cVATAmt(x)
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cVATAmt(x) = Value
        End Set
    End Property
    Public Property sIO() As String Implements IMTARVAT.sIO
        Get
            sIO = Me.mClass.sIO
        End Get
        Set(ByVal Value As String)
            Me.mClass.sIO = Value
        End Set
    End Property
    Public Property sGS() As String Implements IMTARVAT.sGS
        Get
            sGS = Me.mClass.sGS
        End Get
        Set(ByVal Value As String)
            Me.mClass.sGS = Value
        End Set
    End Property
    ''' <summary>
    ''' This flag is held as a string rather than a Boolean, and the wrapper places no restriction
    ''' on the values written to it.
    ''' </summary>
    Public Property sHasRCSL() As String Implements IMTARVAT.sHasRCSL
        Get
            sHasRCSL = Me.mClass.sHasRCSL
        End Get
        Set(ByVal Value As String)
            Me.mClass.sHasRCSL = Value
        End Set
    End Property
    Public Property sIsCISTransaction() As String Implements IMTARVAT.sIsCISTransaction
        Get
            sIsCISTransaction = Me.mClass.sIsCISTransaction
        End Get
        Set(ByVal Value As String)
            Me.mClass.sIsCISTransaction = Value
        End Set
    End Property
    ''' <summary>
    ''' This amount also carries the Currency marshalling attribute, so it crosses to COM as a
    ''' scaled 8-byte integer.
    ''' </summary>
    Public Property cRCSLAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTARVAT.cRCSLAmt
        Get
            cRCSLAmt = Me.mClass.cRCSLAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cRCSLAmt = Value
        End Set
    End Property
    Public Property cCISLabourAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTARVAT.cCISLabourAmt
        Get
            cCISLabourAmt = Me.mClass.cCISLabourAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cCISLabourAmt = Value
        End Set
    End Property
    Public Property cCISMaterialAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTARVAT.cCISMaterialAmt
        Get
            cCISMaterialAmt = Me.mClass.cCISMaterialAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cCISMaterialAmt = Value
        End Set
    End Property
    Public Property cCISOtherTaxableAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTARVAT.cCISOtherTaxableAmt
        Get
            cCISOtherTaxableAmt = Me.mClass.cCISOtherTaxableAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cCISOtherTaxableAmt = Value
        End Set
    End Property

    ''' <summary>
    ''' mFile has to exist before mClass can be taken from its buffer, so the order of these two
    ''' lines matters.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTARVATFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTARVAT.RecordLengthIsValid
        ' Compares the file object's Length with the record class's RecordLength. For example, 120
        ' against 118 returns False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTARVAT.GetLastError
        ' The Boolean operations give no reason for failure, so call this after one returns False.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTARVAT Implements IMTARVAT.Clone
        ' The new instance creates its own MTARVATFile through New, so no file object is shared
        ' with this one.
        Dim NewTable As New MTARVAT
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTARVAT.CRC
        ' Works on the record as it stands in mClass, including property values not yet written
        ' with Update or Insert.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTARVAT.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTARVAT.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTARVAT.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTARVAT.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTARVAT.Open
        ' The path, optional file name, open mode and transaction id all go unchanged to
        ' MTARVATFile.Open.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTARVAT.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTARVAT.SearchByKey0
        ' This key has a single field, lUniqueID. mClass is not reassigned by this call.
        Me.mFile.SearchByKey0(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTARVAT.SearchByUniqueID
        ' Same call as SearchByKey0; this name spells out the one key field.
        Me.mFile.SearchByKey0(lUniqueID)
    End Sub
    Public Sub PopulateKey0() Implements IMTARVAT.PopulateKey0
        ' Takes no arguments and leaves mClass as it is.
        Me.mFile.PopulateKey0()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARVAT.FindLessOrEqual
        ' The file object's result is kept before mClass is reassigned, and the reassignment
        ' happens even when the result is False.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARVAT.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARVAT.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARVAT.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARVAT.FindExact
        ' Same pattern as the other Find methods: the call runs, then the properties are pointed
        ' at the buffer the file object now holds.
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARVAT.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARVAT.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARVAT.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTARVAT.Update
        ' Update passes no record. It writes from the file object's own buffer, which is where
        ' mClass was last taken from.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTARVAT.Insert
        ' A plain insert reuses InsertFromSimilarTable with this instance as the source.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTARVAT) As Boolean Implements IMTARVAT.InsertFromSimilarTable
        ' The file object is handed Table.mClass.Clone, not Table.mClass. Table is typed as the
        ' concrete MTARVAT so its Friend mClass field can be reached.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' After the insert, mClass is taken again from the file object so the properties read the
        ' post-insert buffer.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTARVAT.Zap
        ' Returns the file object's result, and mClass is not reassigned.
        Zap = Me.mFile.Zap()
    End Function
End Class
