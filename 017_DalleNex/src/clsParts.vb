' Declares a table interface for part rows and a record interface with the same five fields. Rows
' are reachable by code alone, by code with an Integer part number, or by part string. Search subs
' set those key values and return nothing, and Find functions take only an optional btrLock, so
' finds depend on state already on the object.
Option Strict Off
Option Explicit On
Public Interface IMTAPART

    Property sCode() As String
    ''' <summary>
    ''' iPart is a Short, limiting part numbers to -32768 through 32767.
    ''' </summary>
    Property iPart() As Short
    Property sPart() As String
    Property sProdType() As String
    ''' <summary>
    ''' sngQty is a Single, so fractional quantities are allowed but held only to about seven
    ''' significant digits.
    ''' </summary>
    Property sngQty() As Single

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPART
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0(ByVal sCode As String)
    Sub SearchByCode(ByVal sCode As String)
    Sub PopulateKey0()
    ''' <summary>
    ''' Key 1 extends key 0 with iPart. SearchByCodePart takes sCode then iPart in that order.
    ''' </summary>
    Sub SearchByKey1(ByVal sCode As String, ByVal iPart As Short)
    Sub SearchByCodePart(ByVal sCode As String, ByVal iPart As Short)
    Sub PopulateKey1()
    ''' <summary>
    ''' Key 2 is the sPart string alone, searched through SearchByKey2 or SearchByPart.
    ''' </summary>
    Sub SearchByKey2(ByVal sPart As String)
    Sub SearchByPart(ByVal sPart As String)
    Sub PopulateKey2()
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
    ''' The source must be the concrete MTAPART class.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAPART) As Boolean
    Function Zap() As Boolean

End Interface

Public Interface IMTAPARTRecord

    Property sCode() As String
    Property iPart() As Short
    Property sPart() As String
    Property sProdType() As String
    Property sngQty() As Single

    Function Clone() As IMTAPARTRecord

End Interface
