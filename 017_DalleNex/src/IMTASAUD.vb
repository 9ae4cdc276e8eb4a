' Defines the table contract IMTASAUD and the field-only record contract IMTASAUDRecord for a
' six-field table with four search keys. Each key has a numbered SearchByKeyN, a field-named
' SearchBy method with identical parameters, and a parameterless PopulateKeyN. Key 0 is lId then
' sType. Keys 1 and 2 start with sType, follow with sUserCode or sProgram, and end with lId. Key 3
' is dtDateTime alone.
Option Strict Off
Option Explicit On

Imports System
Imports System.Runtime.InteropServices

Public Interface IMTASAUD

#Region "Properties"

    Property lId() As Integer
    ''' <summary>
    ''' dtDateTime is a Double, not a Date, so any conversion to or from a calendar value is left to
    ''' implementers and callers.
    ''' </summary>
    Property dtDateTime() As Double
    Property sUserCode() As String
    Property sProgram() As String
    Property sEvent() As String
    Property sType() As String

#End Region

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTASAUD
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
    Sub SearchByKey0(ByVal lId As Integer, ByVal sType As String)
    ''' <summary>
    ''' In each SearchBy pair the parameter order follows the key's field order. For example, key 1
    ''' takes sType, then sUserCode, then lId.
    ''' </summary>
    Sub SearchByIdType(ByVal lId As Integer, ByVal sType As String)
    Sub PopulateKey0()
    Sub SearchByKey1(ByVal sType As String, ByVal sUserCode As String, ByVal lId As Integer)
    Sub SearchByTypeUserCodeId(ByVal sType As String, ByVal sUserCode As String, ByVal lId As Integer)
    Sub PopulateKey1()
    Sub SearchByKey2(ByVal sType As String, ByVal sProgram As String, ByVal lId As Integer)
    Sub SearchByTypeProgramId(ByVal sType As String, ByVal sProgram As String, ByVal lId As Integer)
    Sub PopulateKey2()
    Sub SearchByKey3(ByVal dtDateTime As Double)
    ''' <summary>
    ''' SearchBytDateTime keeps its declared spelling. It takes the same single Double as
    ''' SearchByKey3.
    ''' </summary>
    Sub SearchBytDateTime(ByVal dtDateTime As Double)
    Sub PopulateKey3()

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
    ''' As elsewhere, InsertFromSimilarTable requires the concrete MTASAUD class rather than the
    ''' interface.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTASAUD) As Boolean
    Function Zap() As Boolean

End Interface

''' <summary>
''' The record contract repeats the six fields and Clone, with no keys or navigation, so it can be
''' passed around without an open table.
''' </summary>
Public Interface IMTASAUDRecord
#Region "Properties"

    Property lId() As Integer
    Property dtDateTime() As Double
    Property sUserCode() As String
    Property sProgram() As String
    Property sEvent() As String
    Property sType() As String

#End Region

    Function Clone() As IMTASAUDRecord

End Interface
