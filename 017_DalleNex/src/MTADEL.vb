Option Strict Off
Option Explicit On

''' <summary>
''' Wraps the delivery address table (MTADEL). The properties read and write the current record in
''' mClass, and database calls go through mFile.
''' </summary>
Public Class MTADEL
    Implements IMTADEL

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTADEL

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTADELFile

    ' Properties
    Public Property sSLCode() As String Implements IMTADEL.sSLCode
        Get
            ' Each property reads or writes mClass directly and the setters make no call on mFile,
            ' so changes stay in the record buffer until Update or Insert works from it.
            sSLCode = Me.mClass.sSLCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSLCode = Value
        End Set
    End Property
    Public Property sDCode() As String Implements IMTADEL.sDCode
        Get
            sDCode = Me.mClass.sDCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDCode = Value
        End Set
    End Property
    Public Property sName() As String Implements IMTADEL.sName
        Get
            sName = Me.mClass.sName
        End Get
        Set(ByVal Value As String)
            Me.mClass.sName = Value
        End Set
    End Property
    Public Property sPostcode() As String Implements IMTADEL.sPostcode
        Get
            sPostcode = Me.mClass.sPostcode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sPostcode = Value
        End Set
    End Property
    Public Property sCountry() As String Implements IMTADEL.sCountry
        Get
            sCountry = Me.mClass.sCountry
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCountry = Value
        End Set
    End Property
    Public Property sContact() As String Implements IMTADEL.sContact
        Get
            sContact = Me.mClass.sContact
        End Get
        Set(ByVal Value As String)
            Me.mClass.sContact = Value
        End Set
    End Property
    Public Property sEmail() As String Implements IMTADEL.sEmail
        Get
            sEmail = Me.mClass.sEmail
        End Get
        Set(ByVal Value As String)
            Me.mClass.sEmail = Value
        End Set
    End Property
    Public Property stel() As String Implements IMTADEL.stel
        Get
            stel = Me.mClass.stel
        End Get
        Set(ByVal Value As String)
            Me.mClass.stel = Value
        End Set
    End Property
    Public Property sFax() As String Implements IMTADEL.sFax
        Get
            sFax = Me.mClass.sFax
        End Get
        Set(ByVal Value As String)
            Me.mClass.sFax = Value
        End Set
    End Property
    Public Property sECCode() As String Implements IMTADEL.sECCode
        Get
            sECCode = Me.mClass.sECCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sECCode = Value
        End Set
    End Property
    ''' <summary>
    ''' dFirstUsed and dLastUsed are plain Integers here; this wrapper does no conversion or
    ''' checking, and whatever number is set is stored as given.
    ''' </summary>
    Public Property dFirstUsed() As Integer Implements IMTADEL.dFirstUsed
        Get
            dFirstUsed = Me.mClass.dFirstUsed
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dFirstUsed = Value
        End Set
    End Property
    Public Property dLastUsed() As Integer Implements IMTADEL.dLastUsed
        Get
            dLastUsed = Me.mClass.dLastUsed
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dLastUsed = Value
        End Set
    End Property
    ''' <summary>
    ''' lTimesUsed is stored as given; nothing in this class counts uses or increments it on Find,
    ''' Update or Insert.
    ''' </summary>
    Public Property lTimesUsed() As Integer Implements IMTADEL.lTimesUsed
        Get
            lTimesUsed = Me.mClass.lTimesUsed
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lTimesUsed = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTADEL.sType
        Get
            sType = Me.mClass.sType
        End Get
        Set(ByVal Value As String)
            Me.mClass.sType = Value
        End Set
    End Property
    Public Property sISDelTerms() As String Implements IMTADEL.sISDelTerms
        Get
            sISDelTerms = Me.mClass.sISDelTerms
        End Get
        Set(ByVal Value As String)
            Me.mClass.sISDelTerms = Value
        End Set
    End Property
    ''' <summary>
    ''' iISDelMode is a Short, so values outside -32768 to 32767 cannot be assigned and raise an
    ''' overflow in the caller's conversion.
    ''' </summary>
    Public Property iISDelMode() As Short Implements IMTADEL.iISDelMode
        Get
            iISDelMode = Me.mClass.iISDelMode
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iISDelMode = Value
        End Set
    End Property
    ''' <summary>
    ''' lUniqueID is settable like any other field; this wrapper never generates or checks it, so
    ''' any uniqueness comes from the callers.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTADEL.lUniqueID
        Get
            lUniqueID = Me.mClass.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lUniqueID = Value
        End Set
    End Property

    Public Sub New()
        ' mFile has to be created first because mClass is fetched from it; swapping these two
        ' lines would call ClassBuffer on Nothing and throw.
        Me.mFile = New MTADELFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTADEL.RecordLengthIsValid
        ' Returns True only when the length mFile reports equals the record length mClass
        ' declares, so False means the record layout and the opened file disagree.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTADEL.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTADEL Implements IMTADEL.Clone
        ' The new table builds its own MTADELFile in its constructor, so the clone and this table
        ' share no file object.
        Dim NewTable As New MTADEL
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTADEL.CRC
        ' Calculated from the record currently in mClass, not read from the file, so unsaved
        ' property changes change the result.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTADEL.TableName
        Get
            ' TableName, Count and Length are read from mFile on every access; this wrapper caches
            ' none of them.
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTADEL.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTADEL.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTADEL.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTADEL.Open
        ' The optional arguments keep their declared defaults and are passed to mFile unchanged;
        ' the Boolean result is mFile's own.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTADEL.Close
        Close = Me.mFile.Close
    End Function
    ''' <summary>
    ''' The key order is sType, then sSLCode, then sDCode, which is not the order the properties are
    ''' declared in; passing them in property order would put the wrong values into each key part.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sType As String, ByVal sSLCode As String, ByVal sDCode As String) Implements IMTADEL.SearchByKey0
        Me.mFile.SearchByKey0(sType, sSLCode, sDCode)
    End Sub
    Public Sub SearchByTypeSLCodeDCode(ByVal sType As String, ByVal sSLCode As String, ByVal sDCode As String) Implements IMTADEL.SearchByTypeSLCodeDCode
        ' Makes exactly the same call as SearchByKey0 with the same argument order; neither sub
        ' returns a status, so GetLastError is the wrapper's only way to learn how it went.
        Me.mFile.SearchByKey0(sType, sSLCode, sDCode)
    End Sub
    Public Sub PopulateKey0() Implements IMTADEL.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADEL.FindLessOrEqual
        ' Every Find method reassigns mClass from mFile.ClassBuffer() after the call, whether it
        ' succeeded or not, so a failed find still replaces mClass and the returned Boolean must
        ' be checked before using the properties.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADEL.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADEL.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADEL.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADEL.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADEL.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADEL.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTADEL.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTADEL.Update
        ' Hands no record to mFile and does not refresh mClass afterwards, unlike
        ' InsertFromSimilarTable.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTADEL.Insert
        ' Passing Me makes Insert and InsertFromSimilarTable share one insert routine.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTADEL) As Boolean Implements IMTADEL.InsertFromSimilarTable
        ' mFile is given Table.mClass.Clone rather than Table.mClass itself, so the source table
        ' keeps its own record; mClass is then reassigned from mFile, so this table shows mFile's
        ' buffer after the insert, even when it fails.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTADEL.Zap
        ' Returns mFile's result and leaves mClass untouched, so the properties still show the
        ' record from before the call.
        Zap = Me.mFile.Zap()
    End Function
End Class
