' Exposes one record of a Btrieve file as typed properties that read and write the buffer object
' in mClass, while mFile owns the file, its single exposed key and record movement. SearchByKey0
' and SearchByKey forward one string key to mFile. The Find methods and the insert path then
' reassign mClass from mFile.ClassBuffer, so property values follow the record last reached or
' written. The remaining database members forward straight to mFile.
Option Strict Off
Option Explicit On

''' <summary>
''' Only key 0 is exposed by this class, so there are no PopulateKey or search methods beyond it.
''' </summary>
Public Class MTAVER
    Implements IMTAVER

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAVER

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTAVERFile

    ' Properties
    Public Property sKey() As String Implements IMTAVER.sKey
        Get
            ' Setting sKey changes the buffer only and makes no call to mFile. SearchByKey0 takes
            ' its own sKey argument, so this setter does not set up a search.
            sKey = Me.mClass.sKey
        End Get
        Set(ByVal Value As String)
            Me.mClass.sKey = Value
        End Set
    End Property
    ''' <summary>
    ''' Strings here are stored and returned exactly as given, with no trimming or padding done in
    ''' this class.
    ''' </summary>
    Public Property sVer() As String Implements IMTAVER.sVer
        Get
            sVer = Me.mClass.sVer
        End Get
        Set(ByVal Value As String)
            Me.mClass.sVer = Value
        End Set
    End Property
    ''' <summary>
    ''' Short fields carry no range check, so values are limited only by Short, from -32768 to
    ''' 32767.
    ''' </summary>
    Public Property iMajorVer() As Short Implements IMTAVER.iMajorVer
        Get
            iMajorVer = Me.mClass.iMajorVer
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iMajorVer = Value
        End Set
    End Property
    Public Property iMinorVer() As Short Implements IMTAVER.iMinorVer
        Get
            iMinorVer = Me.mClass.iMinorVer
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iMinorVer = Value
        End Set
    End Property
    Public Property sProd() As String Implements IMTAVER.sProd
        Get
            sProd = Me.mClass.sProd
        End Get
        Set(ByVal Value As String)
            Me.mClass.sProd = Value
        End Set
    End Property
    Public Property sGUID() As String Implements IMTAVER.sGUID
        Get
            sGUID = Me.mClass.sGUID
        End Get
        Set(ByVal Value As String)
            Me.mClass.sGUID = Value
        End Set
    End Property
    ''' <summary>
    ''' The licence flags are Strings, not Booleans, and this class passes them through without
    ''' interpreting them.
    ''' </summary>
    Public Property sHasStockLicence() As String Implements IMTAVER.sHasStockLicence
        Get
            sHasStockLicence = Me.mClass.sHasStockLicence
        End Get
        Set(ByVal Value As String)
            Me.mClass.sHasStockLicence = Value
        End Set
    End Property
    Public Property sHasCISLicence() As String Implements IMTAVER.sHasCISLicence
        Get
            sHasCISLicence = Me.mClass.sHasCISLicence
        End Get
        Set(ByVal Value As String)
            Me.mClass.sHasCISLicence = Value
        End Set
    End Property
    Public Property sDataConvertedFromFirst() As String Implements IMTAVER.sDataConvertedFromFirst
        Get
            sDataConvertedFromFirst = Me.mClass.sDataConvertedFromFirst
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDataConvertedFromFirst = Value
        End Set
    End Property
    ''' <summary>
    ''' The date-time fields below are Doubles passed through without converting to or from Date.
    ''' </summary>
    Public Property dtLastBackUpDateTime() As Double Implements IMTAVER.dtLastBackUpDateTime
        Get
            dtLastBackUpDateTime = Me.mClass.dtLastBackUpDateTime
        End Get
        Set(ByVal Value As Double)
            Me.mClass.dtLastBackUpDateTime = Value
        End Set
    End Property
    Public Property dtCompanyCreatedDateTime() As Double Implements IMTAVER.dtCompanyCreatedDateTime
        Get
            dtCompanyCreatedDateTime = Me.mClass.dtCompanyCreatedDateTime
        End Get
        Set(ByVal Value As Double)
            Me.mClass.dtCompanyCreatedDateTime = Value
        End Set
    End Property
    ''' <summary>
    ''' No bounds check: zero, negative or any other Integer goes straight into the buffer.
    ''' </summary>
    Public Property lMaxUserCount() As Integer Implements IMTAVER.lMaxUserCount
        Get
            lMaxUserCount = Me.mClass.lMaxUserCount
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lMaxUserCount = Value
        End Set
    End Property
    ''' <summary>
    ''' The migrated-to version is split into Short major and minor parts like iMajorVer and
    ''' iMinorVer, plus a separate Double date and a String product field.
    ''' </summary>
    Public Property iMigratedToMajorVer() As Short Implements IMTAVER.iMigratedToMajorVer
        Get
            iMigratedToMajorVer = Me.mClass.iMigratedToMajorVer
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iMigratedToMajorVer = Value
        End Set
    End Property
    Public Property iMigratedToMinorVer() As Short Implements IMTAVER.iMigratedToMinorVer
        Get
            iMigratedToMinorVer = Me.mClass.iMigratedToMinorVer
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iMigratedToMinorVer = Value
        End Set
    End Property
    Public Property dtMigrationDate() As Double Implements IMTAVER.dtMigrationDate
        Get
            dtMigrationDate = Me.mClass.dtMigrationDate
        End Get
        Set(ByVal Value As Double)
            Me.mClass.dtMigrationDate = Value
        End Set
    End Property
    Public Property sMigratedToProd() As String Implements IMTAVER.sMigratedToProd
        Get
            sMigratedToProd = Me.mClass.sMigratedToProd
        End Get
        Set(ByVal Value As String)
            Me.mClass.sMigratedToProd = Value
        End Set
    End Property
    Public Property lSphinxBuildVer() As Integer Implements IMTAVER.lSphinxBuildVer
        Get
            lSphinxBuildVer = Me.mClass.lSphinxBuildVer
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lSphinxBuildVer = Value
        End Set
    End Property
    ''' <summary>
    ''' Held as an Integer, unlike the Double date-time fields earlier in this class; no conversion
    ''' is done here.
    ''' </summary>
    Public Property lSphinxScanDate() As Integer Implements IMTAVER.lSphinxScanDate
        Get
            lSphinxScanDate = Me.mClass.lSphinxScanDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lSphinxScanDate = Value
        End Set
    End Property
    Public Property iSphinxCounter() As Short Implements IMTAVER.iSphinxCounter
        Get
            iSphinxCounter = Me.mClass.iSphinxCounter
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iSphinxCounter = Value
        End Set
    End Property
    Public Property iSphinxScanVer() As Short Implements IMTAVER.iSphinxScanVer
        Get
            iSphinxScanVer = Me.mClass.iSphinxScanVer
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iSphinxScanVer = Value
        End Set
    End Property
    ''' <summary>
    ''' Declared Integer, like lSphinxScanDate, while the neighbouring iSphinx members are Short;
    ''' the value passes through unchanged.
    ''' </summary>
    Public Property iSphinxAttemptDate() As Integer Implements IMTAVER.iSphinxAttemptDate
        Get
            iSphinxAttemptDate = Me.mClass.iSphinxAttemptDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.iSphinxAttemptDate = Value
        End Set
    End Property
    Public Property iSphinxAttemptNum() As Short Implements IMTAVER.iSphinxAttemptNum
        Get
            iSphinxAttemptNum = Me.mClass.iSphinxAttemptNum
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iSphinxAttemptNum = Value
        End Set
    End Property
    Public Property iSphinxAttemptScanVer() As Short Implements IMTAVER.iSphinxAttemptScanVer
        Get
            iSphinxAttemptScanVer = Me.mClass.iSphinxAttemptScanVer
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iSphinxAttemptScanVer = Value
        End Set
    End Property
    Public Property sUnused() As String Implements IMTAVER.sUnused
        Get
            sUnused = Me.mClass.sUnused
        End Get
        Set(ByVal Value As String)
            Me.mClass.sUnused = Value
        End Set
    End Property

    ''' <summary>
    ''' mFile is created before mClass because the buffer comes from it. This lets properties be set
    ''' on a new instance before Open is called.
    ''' </summary>
    Public Sub New()
        Try

            Me.mFile = New MTAVERFile
            Me.mClass = Me.mFile.ClassBuffer()

        Catch ex As Exception
            ' A failure in either step is rethrown to the caller rather than leaving a half-built
            ' instance in use.
            Throw ex
        End Try
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAVER.RecordLengthIsValid
        ' True only when the file's Length equals the buffer's RecordLength. A file reporting 200
        ' against a buffer of 196 gives False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAVER.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    ''' <summary>
    ''' The new instance has a fresh file object of its own that this method never opens. Only the
    ''' buffer contents are copied across, so file operations on the copy work through that unopened
    ''' file object.
    ''' </summary>
    Public Function Clone() As IMTAVER Implements IMTAVER.Clone
        Dim NewTable As MTAVER
        NewTable = New MTAVER
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAVER.CRC
        ' Computed by the buffer class over the record in mClass at call time.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAVER.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAVER.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAVER.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAVER.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAVER.Open

        ' mClass is not reassigned on Open, so the buffer from the constructor stays current until
        ' a Find or insert.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAVER.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal sKey As String) Implements IMTAVER.SearchByKey0
        Me.mFile.SearchByKey0(sKey)
    End Sub
    ''' <summary>
    ''' Same call as SearchByKey0, so the two names are interchangeable. Neither returns a result
    ''' nor touches mClass.
    ''' </summary>
    Public Sub SearchByKey(ByVal sKey As String) Implements IMTAVER.SearchByKey
        Me.mFile.SearchByKey0(sKey)
    End Sub
    Public Sub PopulateKey0() Implements IMTAVER.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    ''' <summary>
    ''' Each Find passes LockType, default btrLock.None, to mFile and keeps mFile's Boolean as the
    ''' result. It reassigns mClass even when the Find fails, so properties always show the file's
    ''' buffer afterwards.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVER.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVER.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVER.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVER.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVER.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVER.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVER.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVER.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTAVER.Update
        ' Forwards to mFile and, unlike the Find and insert methods, leaves mClass as it was.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAVER.Insert
        ' Passes Me as the source, so inserting this record and inserting another MTAVER share one
        ' code path.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAVER) As Boolean Implements IMTAVER.InsertFromSimilarTable
        ' The file is given the source buffer's Clone rather than the source's mClass object
        ' itself. When Table is Me, its mClass is then reassigned below.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' Reassigned whatever Insert returned, so properties then read the buffer the file holds
        ' after the attempt.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAVER.Zap
        ' Forwards to mFile.Zap and returns its Boolean; mClass is not reassigned here.
        Zap = Me.mFile.Zap()
    End Function
End Class
