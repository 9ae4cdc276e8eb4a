''' <summary>
''' Contract for a handle onto a table whose row has a single field, sType, which is also the only
''' key. SearchByKey0 and SearchByType both take that one string. Open requires only DataPath and
''' defaults the rest, and every Find function defaults LockType to btrLock.None.
''' InsertFromSimilarTable accepts only the concrete MTAV201 class. Results come back as Boolean or
''' Integer, with GetLastError giving the code.
''' </summary>
Public Interface IMTAV201
    ReadOnly Property TableName() As String
    Property sType() As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAV201
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As TASDBFile.btrOpen = TASDBFile.btrOpen.Normal, Optional ByVal TrxID As TASDBFile.eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    ReadOnly Property Count() As Integer
    Function Close() As Boolean
    Sub SearchByKey0(ByVal sType As String)
    Sub SearchByType(ByVal sType As String)
    Sub PopulateKey0()
    ReadOnly Property Length() As Integer
    Function FindExact(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As TASDBFile.btrLock = TASDBFile.btrLock.None) As Boolean
    Function Update() As Boolean

	Function Insert() As Boolean
	Function InsertFromSimilarTable(Table As MTAV201) As Boolean
	Function Zap() As Boolean
    Function CRC() As Integer
	Function ReIndex() As Boolean

End Interface
