' Declares IMTASCAT, a table contract over five fields with two keys, and IMTASCATRecord, which
' holds only those fields and Clone. Key 0 is sCat alone, and key 1 is sParent followed by sCat.
' The table methods follow the same pattern as the other tables: Open on a data path, numbered and
' field-named SearchBy pairs, PopulateKey calls, lock-aware Find navigation, and Insert, Update
' and Zap.
Option Strict Off
Option Explicit On

Imports System
Imports System.Runtime.InteropServices

Public Interface IMTASCAT

#Region "Properties"

    Property sParent() As String
    Property sCat() As String
    Property sDesc() As String
    ''' <summary>
    ''' cYTDPurch uses Currency marshalling, like the other Decimal amounts. lSuppliers is a plain
    ''' 32-bit Integer.
    ''' </summary>
    Property cYTDPurch() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property lSuppliers() As Integer

#End Region

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTASCAT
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
    Sub SearchByKey0(ByVal sCat As String)
    Sub SearchByCat(ByVal sCat As String)
    Sub PopulateKey0()
    ''' <summary>
    ''' SearchByKey1 and SearchByParentCat both take sParent before sCat, matching key 1's field
    ''' order.
    ''' </summary>
    Sub SearchByKey1(ByVal sParent As String, ByVal sCat As String)
    Sub SearchByParentCat(ByVal sParent As String, ByVal sCat As String)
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
    ''' InsertFromSimilarTable accepts only the concrete MTASCAT type.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTASCAT) As Boolean
    Function Zap() As Boolean

End Interface

Public Interface IMTASCATRecord

#Region "Properties"

    Property sParent() As String
    Property sCat() As String
    Property sDesc() As String
    Property cYTDPurch() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property lSuppliers() As Integer

#End Region

    Function Clone() As IMTASCATRecord

End Interface
