' Exposes one record of a Btrieve file as typed properties, including indexed ones that pass an
' element number through to the buffer. Reads and writes go through mClass, while mFile owns the
' file, its single exposed key and record movement. SearchByKey0 and SearchByCompanyName forward
' the same company-name string to mFile. Only the Find methods and the insert path reassign mClass
' from mFile.ClassBuffer, so property values follow the record last fetched or written. Open,
' Close, Update, Zap, ReIndex and the length, count and name queries forward straight to mFile.
Option Strict Off
Option Explicit On

''' <summary>
''' Key 0, searched on a company name, is the only key exposed, so this class has no PopulateKey or
''' search methods beyond it.
''' </summary>
Public Class MTCCENT
    Implements IMTCCENT

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTCCENT

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTCCENTFile

    ' Properties
    Public Property sCompanyName() As String Implements IMTCCENT.sCompanyName
        Get
            ' Setting sCompanyName only changes the buffer and does not call mFile. A key-0 search
            ' still needs the name passed to SearchByKey0 or SearchByCompanyName.
            sCompanyName = Me.mClass.sCompanyName
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCompanyName = Value
        End Set
    End Property
    ''' <summary>
    ''' Indexed property with no Implements clause, so it is reachable only through an MTCCENT
    ''' reference, not through IMTCCENT. x goes to mClass.sAddr unchecked; for example, sAddr(2)
    ''' reads or writes element 2 of the buffer's sAddr.
    ''' </summary>
    Public Property sAddr(ByVal x As Integer) As String
        Get
            sAddr = Me.mClass.sAddr(x)
        End Get
        Set(ByVal Value As String)
            Me.mClass.sAddr(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' String fields are stored and returned as given; this class does no trimming, padding or
    ''' format check.
    ''' </summary>
    Public Property sPostcode() As String Implements IMTCCENT.sPostcode
        Get
            sPostcode = Me.mClass.sPostcode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sPostcode = Value
        End Set
    End Property
    Public Property sCountry() As String Implements IMTCCENT.sCountry
        Get
            sCountry = Me.mClass.sCountry
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCountry = Value
        End Set
    End Property
    Public Property sTelNo() As String Implements IMTCCENT.sTelNo
        Get
            sTelNo = Me.mClass.sTelNo
        End Get
        Set(ByVal Value As String)
            Me.mClass.sTelNo = Value
        End Set
    End Property
    Public Property sFax() As String Implements IMTCCENT.sFax
        Get
            sFax = Me.mClass.sFax
        End Get
        Set(ByVal Value As String)
            Me.mClass.sFax = Value
        End Set
    End Property
    Public Property sEmail() As String Implements IMTCCENT.sEmail
        Get
            sEmail = Me.mClass.sEmail
        End Get
        Set(ByVal Value As String)
            Me.mClass.sEmail = Value
        End Set
    End Property
    Public Property sWWW() As String Implements IMTCCENT.sWWW
        Get
            sWWW = Me.mClass.sWWW
        End Get
        Set(ByVal Value As String)
            Me.mClass.sWWW = Value
        End Set
    End Property
    Public Property sCoRegNum() As String Implements IMTCCENT.sCoRegNum
        Get
            sCoRegNum = Me.mClass.sCoRegNum
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCoRegNum = Value
        End Set
    End Property
    Public Property sDUNSNumber() As String Implements IMTCCENT.sDUNSNumber
        Get
            sDUNSNumber = Me.mClass.sDUNSNumber
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDUNSNumber = Value
        End Set
    End Property
    ''' <summary>
    ''' The default owner and status values are plain Integers with no bounds check here.
    ''' </summary>
    Public Property lDefNewDataOwner() As Integer Implements IMTCCENT.lDefNewDataOwner
        Get
            lDefNewDataOwner = Me.mClass.lDefNewDataOwner
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lDefNewDataOwner = Value
        End Set
    End Property
    Public Property lDefNewDataStatus() As Integer Implements IMTCCENT.lDefNewDataStatus
        Get
            lDefNewDataStatus = Me.mClass.lDefNewDataStatus
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lDefNewDataStatus = Value
        End Set
    End Property
    Public Property lDefRestDataOwner() As Integer Implements IMTCCENT.lDefRestDataOwner
        Get
            lDefRestDataOwner = Me.mClass.lDefRestDataOwner
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lDefRestDataOwner = Value
        End Set
    End Property
    Public Property lDefRestDataStatus() As Integer Implements IMTCCENT.lDefRestDataStatus
        Get
            lDefRestDataStatus = Me.mClass.lDefRestDataStatus
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lDefRestDataStatus = Value
        End Set
    End Property
    Public Property sDefAccess() As String Implements IMTCCENT.sDefAccess
        Get
            sDefAccess = Me.mClass.sDefAccess
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDefAccess = Value
        End Set
    End Property
    Public Property sRSSFeedURL() As String Implements IMTCCENT.sRSSFeedURL
        Get
            sRSSFeedURL = Me.mClass.sRSSFeedURL
        End Get
        Set(ByVal Value As String)
            Me.mClass.sRSSFeedURL = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored and returned only; nothing in this class advances the value.
    ''' </summary>
    Public Property lNextDataFolderSuffix() As Integer Implements IMTCCENT.lNextDataFolderSuffix
        Get
            lNextDataFolderSuffix = Me.mClass.lNextDataFolderSuffix
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lNextDataFolderSuffix = Value
        End Set
    End Property
    ''' <summary>
    ''' Unlike sAddr, this indexed property implements IMTCCENT. x is passed to mClass.lSerialNum
    ''' without a range check, so the valid indexes are those of the buffer's array.
    ''' </summary>
    Public Property lSerialNum(ByVal x As Integer) As Integer Implements IMTCCENT.lSerialNum
        Get
            lSerialNum = Me.mClass.lSerialNum(x)
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lSerialNum(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' Indexed the same way as lSerialNum, with x passed through unchecked to
    ''' mClass.lSerialNumUsage.
    ''' </summary>
    Public Property lSerialNumUsage(ByVal x As Integer) As Integer Implements IMTCCENT.lSerialNumUsage
        Get
            lSerialNumUsage = Me.mClass.lSerialNumUsage(x)
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lSerialNumUsage(x) = Value
        End Set
    End Property
    Public Property sGUID() As String Implements IMTCCENT.sGUID
        Get
            sGUID = Me.mClass.sGUID
        End Get
        Set(ByVal Value As String)
            Me.mClass.sGUID = Value
        End Set
    End Property
    ''' <summary>
    ''' A single serial number and usage pair, kept apart from the indexed lSerialNum and
    ''' lSerialNumUsage. The lTSB pair below has the same shape.
    ''' </summary>
    Public Property lTFBSerialNum() As Integer Implements IMTCCENT.lTFBSerialNum
        Get
            lTFBSerialNum = Me.mClass.lTFBSerialNum
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lTFBSerialNum = Value
        End Set
    End Property
    Public Property lTFBSerialNumUsage() As Integer Implements IMTCCENT.lTFBSerialNumUsage
        Get
            lTFBSerialNumUsage = Me.mClass.lTFBSerialNumUsage
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lTFBSerialNumUsage = Value
        End Set
    End Property
    Public Property lTSBSerialNum() As Integer Implements IMTCCENT.lTSBSerialNum
        Get
            lTSBSerialNum = Me.mClass.lTSBSerialNum
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lTSBSerialNum = Value
        End Set
    End Property
    Public Property lTSBSerialNumUsage() As Integer Implements IMTCCENT.lTSBSerialNumUsage
        Get
            lTSBSerialNumUsage = Me.mClass.lTSBSerialNumUsage
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lTSBSerialNumUsage = Value
        End Set
    End Property

    ''' <summary>
    ''' The buffer is obtained from the file object, so mFile is created first. Properties can be
    ''' set before Open is called.
    ''' </summary>
    Public Sub New()
        Try

            Me.mFile = New MTCCENTFile
            Me.mClass = Me.mFile.ClassBuffer()

        Catch ex As Exception
            ' A failure in either step propagates to the caller through this rethrow.
            Throw ex
        End Try
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTCCENT.RecordLengthIsValid
        ' True only on an exact match, for example a file Length of 512 against a RecordLength of
        ' 512; 512 against 508 gives False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTCCENT.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    ''' <summary>
    ''' The clone gets its own new file object, never opened here, and only the record buffer
    ''' contents are copied into it.
    ''' </summary>
    Public Function Clone() As IMTCCENT Implements IMTCCENT.Clone
        Dim NewTable As MTCCENT
        NewTable = New MTCCENT
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTCCENT.CRC
        ' Calculated by the buffer class over whatever record mClass holds when called.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTCCENT.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTCCENT.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTCCENT.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTCCENT.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTCCENT.Open

        ' mClass is left as it was, so the constructor's buffer stays current until the first Find
        ' or insert.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTCCENT.Close
        Close = Me.mFile.Close
    End Function
    ''' <summary>
    ''' SearchByCompanyName below makes the identical call, so the names are interchangeable.
    ''' Neither returns a result nor reassigns mClass.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sCompanyName As String) Implements IMTCCENT.SearchByKey0
        Me.mFile.SearchByKey0(sCompanyName)
    End Sub
    Public Sub SearchByCompanyName(ByVal sCompanyName As String) Implements IMTCCENT.SearchByCompanyName
        Me.mFile.SearchByKey0(sCompanyName)
    End Sub
    Public Sub PopulateKey0() Implements IMTCCENT.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    ''' <summary>
    ''' All Find methods here return mFile's Boolean and then reassign mClass even when the Find
    ''' fails, so the properties read the file's buffer after any Find. LockType defaults to
    ''' btrLock.None.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTCCENT.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTCCENT.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTCCENT.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTCCENT.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTCCENT.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTCCENT.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTCCENT.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTCCENT.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTCCENT.Update
        ' Update forwards to mFile and, unlike the Find and insert methods, does not reassign
        ' mClass.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTCCENT.Insert
        ' Uses the insert-from-another-table path with Me as the source.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTCCENT) As Boolean Implements IMTCCENT.InsertFromSimilarTable
        ' The file receives the source buffer's Clone instead of the source's mClass object. Table
        ' is typed as MTCCENT, which is what gives access to its Friend mClass.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' Reassigned whether or not Insert succeeded, so properties then read the buffer the file
        ' holds after the attempt.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTCCENT.Zap
        ' Returns mFile.Zap's Boolean; mClass is not reassigned.
        Zap = Me.mFile.Zap()
    End Function
End Class
