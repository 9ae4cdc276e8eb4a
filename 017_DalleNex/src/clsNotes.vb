' Declares a table interface for note rows with three keys and a record interface with the same
' seven fields. Key 0 is the Integer note id. Key 1 is type, batch and date-time. Key 2 is code
' and date-time. Search subs take those values in key order and return nothing, and the Find
' functions take only an optional btrLock, so they work from state the search or populate calls
' leave on the object.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

Public Interface IMTANOTES

    Property lNoteId() As Integer
    Property sType() As String
    Property lBatch() As Integer
    ''' <summary>
    ''' dtDateTime is a Double rather than a Date. It is the last segment of both key 1 and key 2.
    ''' </summary>
    Property dtDateTime() As Double
    Property sCode() As String
    Property sWho() As String
    Property sNote() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTANOTES
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0(ByVal lNoteId As Integer)
    Sub SearchByNoteId(ByVal lNoteId As Integer)
    Sub PopulateKey0()
    ''' <summary>
    ''' Key 1 order is sType, lBatch, dtDateTime. SearchByTypeBatchtDateTime takes the same three
    ''' values in the same order.
    ''' </summary>
    Sub SearchByKey1(ByVal sType As String, ByVal lBatch As Integer, ByVal dtDateTime As Double)
    Sub SearchByTypeBatchtDateTime(ByVal sType As String, ByVal lBatch As Integer, ByVal dtDateTime As Double)
    Sub PopulateKey1()
    ''' <summary>
    ''' Key 2 is sCode then dtDateTime, matched by SearchByCodetDateTime.
    ''' </summary>
    Sub SearchByKey2(ByVal sCode As String, ByVal dtDateTime As Double)
    Sub SearchByCodetDateTime(ByVal sCode As String, ByVal dtDateTime As Double)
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
    ''' The parameter is the concrete MTANOTES class.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTANOTES) As Boolean
    Function Zap() As Boolean

End Interface

''' <summary>
''' The record interface declares exactly the table's data fields, with Clone returning the record
''' type.
''' </summary>
Public Interface IMTANOTESRecord

    Property lNoteId() As Integer
    Property sType() As String
    Property lBatch() As Integer
    Property dtDateTime() As Double
    Property sCode() As String
    Property sWho() As String
    Property sNote() As String

    Function Clone() As IMTANOTESRecord

End Interface
