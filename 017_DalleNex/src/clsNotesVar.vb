' Declares a table interface for note text rows keyed by note id, or by note type id then note id,
' and a matching record interface. The search subs load key values and return nothing, while each
' Find function takes only an optional btrLock. A Find therefore relies on values already set on
' the object, by its properties or by the search and populate subs.
Option Strict Off
Option Explicit On
Public Interface IMTANOTEV

    Property lNoteId() As Integer
    Property lNoteTypeId() As Integer
    ''' <summary>
    ''' lvblength and lvboffset are Integers sitting beside the sText string. The interface states
    ''' no link between them and the text.
    ''' </summary>
    Property lvblength() As Integer
    Property lvboffset() As Integer
    Property sText() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTANOTEV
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
    ''' Key 1 puts lNoteTypeId before lNoteId, the same order SearchByNoteTypeIdNoteId takes.
    ''' </summary>
    Sub SearchByKey1(ByVal lNoteTypeId As Integer, ByVal lNoteId As Integer)
    Sub SearchByNoteTypeIdNoteId(ByVal lNoteTypeId As Integer, ByVal lNoteId As Integer)
    Sub PopulateKey1()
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
    ''' The source must be the concrete MTANOTEV class, not IMTANOTEV.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTANOTEV) As Boolean
    Function Zap() As Boolean

End Interface

''' <summary>
''' The record interface lists the same five fields as the table interface.
''' </summary>
Public Interface IMTANOTEVRecord

    Property lNoteId() As Integer
    Property lNoteTypeId() As Integer
    Property lvblength() As Integer
    Property lvboffset() As Integer
    Property sText() As String

    Function Clone() As IMTANOTEVRecord

End Interface
