' Declares a table contract with eight record properties alongside open, key search, navigation
' and write members. Key0 takes lUniqueID and Key1 takes lCISSSID. Key2 combines lNamID, iTaxYear
' and iTaxMonth in that parameter order. Each key is declared as a numbered search, a named twin
' with the same parameters and a parameterless PopulateKeyN.
Imports System.Runtime.InteropServices

Public Interface IMTACISST
    Property lUniqueID() As Integer
    Property lCISSSID() As Integer
    Property lNamID() As Integer
    Property iTaxYear() As Short
    Property iTaxMonth() As Short
    ''' <summary>
    ''' UnmanagedType.Currency limits COM callers to four decimal places, so a fraction such as
    ''' 0.00005 lies below the smallest step of 0.0001.
    ''' </summary>
    Property cTotal() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cWithheld() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cPaid() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTACISST
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0(ByVal lUniqueID As Integer)
    Sub SearchByUniqueID(ByVal lUniqueID As Integer)
    Sub PopulateKey0()
    Sub SearchByKey1(ByVal lCISSSID As Integer)
    Sub SearchByCISSSID(ByVal lCISSSID As Integer)
    Sub PopulateKey1()
    ''' <summary>
    ''' lNamID is an Integer here, as in IMTACISSC, while the year and month parts are Short.
    ''' </summary>
    Sub SearchByKey2(ByVal lNamID As Integer, ByVal iTaxYear As Short, ByVal iTaxMonth As Short)
    Sub SearchByNamIDTaxYearTaxMonth(ByVal lNamID As Integer, ByVal iTaxYear As Short, ByVal iTaxMonth As Short)
    Sub PopulateKey2()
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
    ''' The concrete DalleNex.MTACISST is required, not the interface.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As DalleNex.MTACISST) As Boolean
    Function Zap() As Boolean
End Interface
