' Declares a table interface for rate rows keyed only by an Integer effective date, each holding a
' base rate, an added rate and who changed them when, plus a matching record interface. Find
' functions take only an optional btrLock, so the date they look for must be set on the object
' first, through dEffectiveDate or a search sub.
Option Strict Off
Option Explicit On
Public Interface IMTAODINT

    ''' <summary>
    ''' The effective date is an Integer, like dChgDate, not a Date.
    ''' </summary>
    Property dEffectiveDate() As Integer
    ''' <summary>
    ''' Both rates are Single, so a value like 0.1 is held only approximately and sums of rates can
    ''' drift in the last digits.
    ''' </summary>
    Property sngBaseRate() As Single
    Property sngAddRate() As Single
    Property dChgDate() As Integer
    Property sChgWho() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAODINT
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' SearchByKey0 and SearchByEffectiveDate take the same single Integer, the only key.
    ''' </summary>
    Sub SearchByKey0(ByVal dEffectiveDate As Integer)
    Sub SearchByEffectiveDate(ByVal dEffectiveDate As Integer)
    Sub PopulateKey0()
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' Takes the concrete MTAODINT class rather than the interface.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAODINT) As Boolean
    Function Zap() As Boolean

End Interface

Public Interface IMTAODINTRecord

    Property dEffectiveDate() As Integer
    Property sngBaseRate() As Single
    Property sngAddRate() As Single
    Property dChgDate() As Integer
    Property sChgWho() As String

    Function Clone() As IMTAODINTRecord

End Interface
