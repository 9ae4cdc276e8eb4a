' Declares a table contract with seven String record properties and five keys, alongside open,
' navigation and write members. Keys 0 to 3 each take one field: sCode, sECCode, sISCode and
' sName. Key4 combines sECMemberState and sISCode in that parameter order, so sISCode appears in
' two keys. Each key has a numbered search, a named twin with the same parameters and a
' parameterless PopulateKeyN.
Imports System.Runtime.InteropServices

Public Interface IMTACNTRY
    Property sCode() As String
    Property sECCode() As String
    Property sISCode() As String
    Property sName() As String
    Property sNotes() As String
    Property sVATNoMask() As String
    Property sECMemberState() As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTACNTRY
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' VB compiles optional defaults into callers. Code calling Open with only DataPath passes "",
    ''' btrOpen.Normal and eTrxIDs.eTrxNone as they stood when that code was built.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0(ByVal sCode As String)
    Sub SearchByCode(ByVal sCode As String)
    Sub PopulateKey0()
    Sub SearchByKey1(ByVal sECCode As String)
    Sub SearchByECCode(ByVal sECCode As String)
    Sub PopulateKey1()
    Sub SearchByKey2(ByVal sISCode As String)
    Sub SearchByISCode(ByVal sISCode As String)
    Sub PopulateKey2()
    Sub SearchByKey3(ByVal sName As String)
    Sub SearchByName(ByVal sName As String)
    Sub PopulateKey3()
    Sub SearchByKey4(ByVal sECMemberState As String, ByVal sISCode As String)
    Sub SearchByECMemberStateISCode(ByVal sECMemberState As String, ByVal sISCode As String)
    Sub PopulateKey4()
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
    ''' The concrete DalleNex.MTACNTRY is required here, not IMTACNTRY.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As DalleNex.MTACNTRY) As Boolean
    Function Zap() As Boolean
End Interface
