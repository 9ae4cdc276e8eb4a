''' <summary>
''' Contract for a handle onto a table with a single key, key 0. That key is made of user, program,
''' report number, type and element, and SearchByUserProgRepNoTypeElement takes the same five
''' values. The row holds a name, a Single size, an Integer colour and a Short style. Open requires
''' only DataPath and defaults to btrOpen.Normal and eTrxNone. Every Find function defaults LockType
''' to btrLock.None. InsertFromSimilarTable takes the concrete MTAUFONT class. As on the other table
''' interfaces, results are Boolean or Integer, with GetLastError giving the code.
''' </summary>
Public Interface IMTAUFONT
    ReadOnly Property TableName() As String
    Property sUser() As String
    Property sProg() As String
    Property iRepNo() As Short
    Property sType() As String
    Property iElement() As Short
    Property sName() As String
    Property sngSize() As Single
    Property lColour() As Integer
    Property iStyle() As Short
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAUFONT
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As TASDBFile.btrOpen = TASDBFile.btrOpen.Normal, Optional ByVal TrxID As TASDBFile.eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    ReadOnly Property Count() As Integer
    Function Close() As Boolean
    Sub SearchByKey0(ByVal sUser As String, ByVal sProg As String, ByVal iRepNo As Short, ByVal sType As String, ByVal iElement As Short)
	Sub SearchByUserProgRepNoTypeElement(ByVal sUser As String, ByVal sProg As String, ByVal iRepNo As Short, ByVal sType As String, ByVal iElement As Short)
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
	Function InsertFromSimilarTable(Table As MTAUFONT) As Boolean
	Function Zap() As Boolean
    Function CRC() As Integer
	Function ReIndex() As Boolean

End Interface
