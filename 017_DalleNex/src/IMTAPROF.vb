' Declares two contracts over one record layout. IMTAPROF pairs the field properties with open and
' close, key search, positioned find, update and metadata members, while IMTAPROFRecord keeps only
' the same fields plus a Clone. The search subs take key values and return nothing, and every
' find, open, close, update, insert, zap and reindex member reports its outcome as a Boolean.
' Option Strict Off lets implementers rely on implicit narrowing conversions and late binding,
' while Option Explicit On still requires declared variables.
Option Strict Off
Option Explicit On

Public Interface IMTAPROF

#Region "Properties"

    '// Properties applying to a table
    Property sUser() As String
    Property sProg() As String
    Property iTop() As Integer
    Property iLeft() As Integer
    ''' <summary>
    ''' Width, height and window state are Short (range -32768 to 32767) while top and left are
    ''' Integer, so an out-of-range value assigned implicitly under Option Strict Off fails at run
    ''' time, not at compile time.
    ''' </summary>
    Property iWidth() As Short
    Property iHeight() As Short
    Property iWindowState() As Short
    Property sParmset() As String
    Property sUnused() As String

    '// Properties for member arrays etc.
    Property lLngParm(ByVal x As Integer) As Integer
    Property sStrParm(ByVal x As Integer) As String

#End Region

#Region "Functions"

    '// Functions
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPROF
    Function CRC() As Integer

#End Region

#Region "Methods"

    '// Meta Data
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean

    '// Open/Close
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = (eTrxIDs.eTrxNone)) As Boolean
    Function Close() As Boolean

    '// Find/Search
    Sub SearchByKey0(ByVal sUser As String, ByVal sProg As String)
    Sub SearchByUserProg(ByVal sUser As String, ByVal sProg As String)
    Sub PopulateKey0() '// for interface use by autoform

    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    '// Update
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' Takes the concrete MTAPROF class, not IMTAPROF, so a caller holding only the interface must
    ''' cast before passing it.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAPROF) As Boolean
    Function Zap() As Boolean

#End Region

End Interface

''' <summary>
''' Carries the same scalar fields and indexed arrays as IMTAPROF but no open, search, find or
''' update members, and its Clone returns the record interface.
''' </summary>
Public Interface IMTAPROFRecord

#Region "Properties"

    '// Properties applying to a table
    Property sUser() As String
    Property sProg() As String
    Property iTop() As Integer
    Property iLeft() As Integer
    Property iWidth() As Short
    Property iHeight() As Short
    Property iWindowState() As Short
    Property sParmset() As String
    Property sUnused() As String

    '// Properties for member arrays etc.
    Property lLngParm(ByVal x As Integer) As Integer
    Property sStrParm(ByVal x As Integer) As String

#End Region

#Region "Functions"

    '// Functions
    Function Clone() As IMTAPROFRecord

#End Region

End Interface
