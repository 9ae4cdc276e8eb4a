Option Strict Off
Option Explicit On

''' <summary>
''' Wraps the fixed asset depreciation defaults table (MTAFADEF). The properties read and write the
''' current record in mClass, and database calls go through mFile.
''' </summary>
Public Class MTAFADEF
    Implements IMTAFADEF

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAFADEF

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAFADEFFile

    ' Properties
    Public Property lUniqueID() As Integer Implements IMTAFADEF.lUniqueID
        Get
            ' Reads from mClass, the record the constructor, the last Find or the last Insert left
            ' in place; no file access happens here.
            lUniqueID = Me.mClass.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            ' lUniqueID is the only key value of this table, used by SearchByKey0 and
            ' SearchByUniqueID.
            Me.mClass.lUniqueID = Value
        End Set
    End Property
    Public Property sDescription() As String Implements IMTAFADEF.sDescription
        Get
            sDescription = Me.mClass.sDescription
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDescription = Value
        End Set
    End Property
    Public Property lDeprecMethod() As Integer Implements IMTAFADEF.lDeprecMethod
        Get
            lDeprecMethod = Me.mClass.lDeprecMethod
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lDeprecMethod = Value
        End Set
    End Property
    Public Property lAssetLifetime() As Integer Implements IMTAFADEF.lAssetLifetime
        Get
            lAssetLifetime = Me.mClass.lAssetLifetime
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lAssetLifetime = Value
        End Set
    End Property
    Public Property sngDeprecRate() As Single Implements IMTAFADEF.sngDeprecRate
        Get
            ' A Single is a 32-bit binary float, so a rate such as 0.1 is stored only
            ' approximately.
            sngDeprecRate = Me.mClass.sngDeprecRate
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngDeprecRate = Value
        End Set
    End Property
    Public Property lNLProvisionAcct() As Integer Implements IMTAFADEF.lNLProvisionAcct
        Get
            ' Account numbers are Integers, while the matching departments, sNLProvisionDept and
            ' sNLExpenseDept, are Strings.
            lNLProvisionAcct = Me.mClass.lNLProvisionAcct
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lNLProvisionAcct = Value
        End Set
    End Property
    Public Property lNLExpenseAcct() As Integer Implements IMTAFADEF.lNLExpenseAcct
        Get
            lNLExpenseAcct = Me.mClass.lNLExpenseAcct
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lNLExpenseAcct = Value
        End Set
    End Property
    Public Property lPostingIntervalID() As Integer Implements IMTAFADEF.lPostingIntervalID
        Get
            lPostingIntervalID = Me.mClass.lPostingIntervalID
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lPostingIntervalID = Value
        End Set
    End Property
    Public Property sNLProvisionDept() As String Implements IMTAFADEF.sNLProvisionDept
        Get
            sNLProvisionDept = Me.mClass.sNLProvisionDept
        End Get
        Set(ByVal Value As String)
            Me.mClass.sNLProvisionDept = Value
        End Set
    End Property
    Public Property sNLExpenseDept() As String Implements IMTAFADEF.sNLExpenseDept
        Get
            sNLExpenseDept = Me.mClass.sNLExpenseDept
        End Get
        Set(ByVal Value As String)
            Me.mClass.sNLExpenseDept = Value
        End Set
    End Property

    ''' <summary>
    ''' Each instance creates its own file object and adopts that object's record buffer as mClass,
    ''' so the properties work before Open.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTAFADEFFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAFADEF.RecordLengthIsValid
        ' True only when the file object's length equals the record class's length; for example,
        ' 64 against 60 gives False, so the record layout and the file disagree.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAFADEF.GetLastError
        ' Open, Close and the Find methods report only True or False, so the reason for a failure
        ' is read from the file object here.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTAFADEF Implements IMTAFADEF.Clone
        ' The new instance's constructor gives it its own file object, so only the record contents
        ' come across.
        Dim NewTable As New MTAFADEF
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAFADEF.CRC
        ' Worked out by the record class over the current mClass, so its value follows whichever
        ' record was last loaded or set.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAFADEF.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAFADEF.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAFADEF.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAFADEF.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    ''' <summary>
    ''' FileName, OpenMode and TrxID default to an empty string, btrOpen.Normal and
    ''' eTrxIDs.eTrxNone, and go to the file object unchanged.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAFADEF.Open
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAFADEF.Close
        ' mClass is not cleared here, so the last record stays readable through the properties
        ' after closing.
        Close = Me.mFile.Close
    End Function
    ''' <summary>
    ''' This table exposes only key 0, searched either through this method or through
    ''' SearchByUniqueID, which forwards the same value.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTAFADEF.SearchByKey0
        Me.mFile.SearchByKey0(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTAFADEF.SearchByUniqueID
        Me.mFile.SearchByKey0(lUniqueID)
    End Sub
    ''' <summary>
    ''' Takes no values; key 0 is built from the file object's own state instead.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAFADEF.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub

    ''' <summary>
    ''' The Find methods accept only a lock type, defaulting to btrLock.None, so the key they use is
    ''' state already in the file object.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADEF.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        ' mClass is fetched again after each Find, whether it succeeded or not, so the properties
        ' read the file object's buffer; every Find below repeats this.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADEF.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADEF.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADEF.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADEF.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADEF.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADEF.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADEF.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' Writes through the file object without fetching mClass again.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAFADEF.Update
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAFADEF.Insert
        ' Insert passes Me to InsertFromSimilarTable, so the values set through the properties are
        ' the ones written.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAFADEF) As Boolean Implements IMTAFADEF.InsertFromSimilarTable
        ' Friend access on mClass lets this read another MTAFADEF's record, whose current values
        ' are then inserted into this file.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' After the insert mClass is fetched again regardless of the result, so the properties
        ' read the file object's buffer.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAFADEF.Zap
        ' Forwards to the file object and does not fetch mClass again.
        Zap = Me.mFile.Zap()
    End Function
End Class
