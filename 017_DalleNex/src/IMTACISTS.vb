Imports System.Runtime.InteropServices

''' <summary>
''' Table interface for IMTACISTS. It has one key, made of lNamID followed by dActiveDate.
''' </summary>
Public Interface IMTACISTS
    ''' <summary>
    ''' First part of the single key; because lNamID leads, records that share an lNamID are ordered
    ''' by dActiveDate within it.
    ''' </summary>
    Property lNamID() As Integer
    ''' <summary>
    ''' Declared as Integer rather than Date, so callers supply the stored integer form; it is the
    ''' second and last key part.
    ''' </summary>
    Property dActiveDate() As Integer
    Property sStatus() As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    ''' <summary>
    ''' Returns the interface type, so the copy is typed the same as any IMTACISTS reference.
    ''' </summary>
    Function Clone() As IMTACISTS
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' Both arguments are Integer, so passing the date first still compiles. lNamID must come
    ''' first.
    ''' </summary>
    Sub SearchByKey0(ByVal lNamID As Integer, ByVal dActiveDate As Integer)
    ''' <summary>
    ''' Same parameter list and order as SearchByKey0, so a swapped pair of Integer arguments
    ''' compiles here too.
    ''' </summary>
    Sub SearchByNamIDActiveDate(ByVal lNamID As Integer, ByVal dActiveDate As Integer)
    Sub PopulateKey0()
    ''' <summary>
    ''' Each Find function takes an optional btrLock, and callers that omit it get btrLock.None.
    ''' </summary>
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
    ''' Takes the concrete DalleNex.MTACISTS class, not IMTACISTS, so a caller holding only the
    ''' interface must supply a class instance.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As DalleNex.MTACISTS) As Boolean
    Function Zap() As Boolean
End Interface
