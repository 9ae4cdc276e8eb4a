' Declares the contract for a transaction record made of a unique ID, a batch, a result code, card
' and authorisation strings, a status, a Double date-time and workstation and user codes. IMTAPTRN
' adds open and close, four keyed searches, positioned finds and updates, while IMTAPTRNRecord
' exposes the twelve fields and Clone alone. The search subs only take key values, and the find
' functions report success as a Boolean.
Option Strict Off
Option Explicit On

Public Interface IMTAPTRN

#Region "Properties"

    '// Properties applying to a table
    Property lUniqueID() As Integer
    Property lBatch() As Integer
    Property lResultCode() As Integer
    Property sCardNo() As String
    Property sCardType() As String
    Property sVendorTrxGUID() As String
    Property sAuthCode() As String
    Property sStatus() As String
    ''' <summary>
    ''' Typed Double rather than Date, and key 3 pairs it with sUserCode.
    ''' </summary>
    Property dtTrxDateTime() As Double
    Property sWorkstationID() As String
    Property sUserCode() As String
    Property sProtxTrxGUID() As String

#End Region

#Region "Functions"

    '// Functions
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPTRN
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
    Sub SearchByKey0(ByVal lUniqueID As Integer)
    Sub SearchByUniqueID(ByVal lUniqueID As Integer)
    Sub PopulateKey0() '// for interface use by autoform
    ''' <summary>
    ''' Key 1 is lBatch alone, while key 2 puts lResultCode before lBatch. Both parameters of key 2
    ''' are Integer, so swapped arguments compile silently.
    ''' </summary>
    Sub SearchByKey1(ByVal lBatch As Integer)
    Sub SearchByBatch(ByVal lBatch As Integer)
    Sub PopulateKey1() '// for interface use by autoform
    Sub SearchByKey2(ByVal lResultCode As Integer, ByVal lBatch As Integer)
    Sub SearchByResultCodeBatch(ByVal lResultCode As Integer, ByVal lBatch As Integer)
    Sub PopulateKey2() '// for interface use by autoform
    ''' <summary>
    ''' Key 3 orders sUserCode before dtTrxDateTime, and the alias name SearchByUserCodetTrxDateTime
    ''' takes the same two parameters.
    ''' </summary>
    Sub SearchByKey3(ByVal sUserCode As String, ByVal dtTrxDateTime As Double)
    Sub SearchByUserCodetTrxDateTime(ByVal sUserCode As String, ByVal dtTrxDateTime As Double)
    Sub PopulateKey3() '// for interface use by autoform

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
    ''' Takes the concrete MTAPTRN class, not the interface.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAPTRN) As Boolean
    Function Zap() As Boolean

#End Region

End Interface

''' <summary>
''' Repeats all twelve IMTAPTRN fields without file, key or update members.
''' </summary>
Public Interface IMTAPTRNRecord

#Region "Properties"

    '// Properties applying to a table
    Property lUniqueID() As Integer
    Property lBatch() As Integer
    Property lResultCode() As Integer
    Property sCardNo() As String
    Property sCardType() As String
    Property sVendorTrxGUID() As String
    Property sAuthCode() As String
    Property sStatus() As String
    Property dtTrxDateTime() As Double
    Property sWorkstationID() As String
    Property sUserCode() As String
    Property sProtxTrxGUID() As String

#End Region

#Region "Functions"

    '// Functions
    Function Clone() As IMTAPTRNRecord

#End Region

End Interface
