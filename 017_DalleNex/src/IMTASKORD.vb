' Declares IMTASKORD, a table contract over seven fields with one key, and IMTASKORDRecord, which
' holds the same fields plus Clone. Key 0 combines sCode and iLine, so one sCode can own many rows
' that differ by iLine. Search, PopulateKey0, the Find calls and the write methods follow the same
' shape as the other tables in these files.
Option Strict Off
Option Explicit On

Imports System
Imports System.Runtime.InteropServices

Public Interface IMTASKORD

#Region "Properties"

    Property sCode() As String
    Property sPCode() As String
    Property sDesc() As String
    ''' <summary>
    ''' iLine is a Short, so line values are limited to -32768 through 32767.
    ''' </summary>
    Property iLine() As Short
    Property sByteAlign() As String
    ''' <summary>
    ''' sngQty and sngDiscPerc are Single, which holds about seven significant digits. For example,
    ''' 1234567.8 is stored as 1234567.75.
    ''' </summary>
    Property sngQty() As Single
    Property sngDiscPerc() As Single

#End Region

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTASKORD
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean

    '# Database Consistency Checks
    '################################################
    '#  Functions added to all Database_Manager Tables and Interfaces
    Sub SearchByKey0(ByVal sCode As String, ByVal iLine As Short)
    ''' <summary>
    ''' SearchByCodeLine takes sCode then iLine, the same parameters as SearchByKey0.
    ''' </summary>
    Sub SearchByCodeLine(ByVal sCode As String, ByVal iLine As Short)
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
    ''' InsertFromSimilarTable requires the concrete MTASKORD class.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTASKORD) As Boolean
    Function Zap() As Boolean

End Interface

''' <summary>
''' The record interface lists the same seven fields, sByteAlign included, so copying between table
''' and record can go field by field.
''' </summary>
Public Interface IMTASKORDRecord
#Region "Properties"

    Property sCode() As String
    Property sPCode() As String
    Property sDesc() As String
    Property iLine() As Short
    Property sByteAlign() As String
    Property sngQty() As Single
    Property sngDiscPerc() As Single

#End Region

    Function Clone() As IMTASKORDRecord

End Interface
