' Declares the contracts for a table whose rows hold three strings: sCode, sDesc and sText.
' IMTAFFT pairs those fields with Open and Close, key selection, eight Find variants and the write
' calls. IMTAFFTRecord keeps only the fields and a Clone. Option Strict On makes this file reject
' implicit narrowing conversions and late binding.
Option Strict On
Imports System.Runtime.InteropServices
Imports System
Public Interface IMTAFFT
    Property sCode() As String
    Property sDesc() As String
    Property sText() As String
    'functions
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAFFT
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' Both search subs take one code string and return nothing, while the Find methods take no key
    ''' argument. The chosen code therefore has to stay on this object until a Find call uses it.
    ''' </summary>
    Sub SearchByKey0(ByVal sCode As String)
    Sub SearchByCode(ByVal sCode As String)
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
    ''' The argument is the concrete MTAFFT class rather than IMTAFFT, so code that holds only the
    ''' interface cannot supply it.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAFFT) As Boolean
    Function Zap() As Boolean

End Interface

Public Interface IMTAFFTRecord
    Property sCode() As String
    Property sDesc() As String
    Property sText() As String
    Function Clone() As IMTAFFTRecord
End Interface
