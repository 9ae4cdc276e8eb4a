' Declares a table object whose records hold Integer lUniqueID, dDueDate, lBatch and lVarNoteId,
' plus String sComplete, sOnHold and sNotes. It also declares open and close, four search keys (0
' to 3), eight Find methods, and insert, update and clear members. As on the other table
' interfaces, each SearchByKeyN has a named twin with identical parameters, followed by a
' PopulateKeyN. Only the signatures are fixed here; no order of calls is enforced.
Imports System.Runtime.InteropServices
Imports MELLENIA.Common.Data.BTR.BTRConstants
Public Interface IMTATODO

    Property lUniqueID() As Integer

    Property dDueDate() As Integer

    Property lBatch() As Integer

    Property sComplete() As String

    Property sOnHold() As String

    Property sNotes() As String

    Property lVarNoteId() As Integer

    Function RecordLengthIsValid() As Boolean

    Function GetLastError() As Integer

    Function Clone() As IMTATODO

    Function CRC() As Integer

    ReadOnly Property TableName() As String

    ReadOnly Property Count() As Integer

    ReadOnly Property Length() As Integer

    Function ReIndex() As Boolean

    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean

    Function Close() As Boolean

    Sub SearchByKey0(ByVal lUniqueID As Integer)

    Sub SearchByUniqueID(ByVal lUniqueID As Integer)

    Sub PopulateKey0()

    Sub SearchByKey1(ByVal dDueDate As Integer)

    Sub SearchByDueDate(ByVal dDueDate As Integer)

    Sub PopulateKey1()

    ''' <summary>
    ''' sOnHold comes before sComplete here, the reverse of their property declaration order. Both
    ''' are String, so a swapped call compiles without warning.
    ''' </summary>
    Sub SearchByKey2(ByVal sOnHold As String, ByVal sComplete As String, ByVal dDueDate As Integer)

    Sub SearchByOnHoldCompleteDueDate(ByVal sOnHold As String, ByVal sComplete As String, ByVal dDueDate As Integer)

    Sub PopulateKey2()

    Sub SearchByKey3(ByVal lBatch As Integer)

    Sub SearchByBatch(ByVal lBatch As Integer)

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
    ''' Takes the concrete MTATODO class, so another implementation of IMTATODO cannot be passed as
    ''' the source.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTATODO) As Boolean

    Function Zap() As Boolean

End Interface
