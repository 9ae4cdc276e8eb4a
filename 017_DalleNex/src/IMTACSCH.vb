''' <summary>
''' Pairs a table-level interface with a record-only interface. The table interface carries every
''' record field plus opening, keyed searching, cursor movement and writing, while the record
''' interface holds the same five field properties and a Clone. Each index has a numbered
''' SearchByKeyN, a field-named search with the same parameter list, and a parameterless
''' PopulateKeyN. The Find methods and writes return only a Boolean, and GetLastError is a separate
''' Integer member.
''' </summary>
Public Interface IMTACSCH
	Property lSchemeID() As Integer
	Property sSchemeName() As String
	''' <summary>
	''' lEvenColour is indexed by two Integer arguments, so every read or write names both x and y.
	''' </summary>
	Property lEvenColour(ByVal x As Integer, ByVal y As Integer) As Integer
	Property sSystemScheme() As String
	Property sUnused() As String
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTACSCH
	Function CRC() As Integer

	ReadOnly Property TableName As String
	ReadOnly Property Count As Integer
	ReadOnly Property Length As Integer

	Function ReIndex() As Boolean
	''' <summary>
	''' Only DataPath is required; OpenMode defaults to btrOpen.Normal and TrxID to
	''' eTrxIDs.eTrxNone.
	''' </summary>
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean

	Sub SearchByKey0(ByVal lSchemeID As Integer)
	Sub SearchBySchemeID(ByVal lSchemeID As Integer)
	Sub PopulateKey0()

	Sub SearchByKey1(ByVal sSchemeName As String)
	Sub SearchBySchemeName(ByVal sSchemeName As String)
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
	''' Takes the concrete MTACSCH class rather than IMTACSCH, so a caller holding only the
	''' interface type needs a cast to pass a table here.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTACSCH) As Boolean
	Function Zap() As Boolean
End Interface
''' <summary>
''' The record interface omits every table operation; its Clone returns IMTACSCHRecord, so a cloned
''' record exposes fields only.
''' </summary>
Public Interface IMTACSCHRecord
    Property lSchemeID() As Integer
    Property sSchemeName() As String
    Property lEvenColour(ByVal x As Integer, ByVal y As Integer) As Integer
    Property sSystemScheme() As String
    Property sUnused() As String
    Function Clone() As IMTACSCHRecord
End Interface
