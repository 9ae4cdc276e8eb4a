' Declares a table contract whose eleven record properties sit beside open, key search, navigation
' and write members, so one implementing object serves for both. Keys 0 and 2 each take one value,
' lUniqueID and sCorrelationID, while Key1 combines iTaxYear and iTaxMonth in that parameter
' order. The three amount properties carry the Currency marshaling attribute.
Imports System.Runtime.InteropServices

Public Interface IMTACISSS
    Property lUniqueID() As Integer
    Property dSubmissionDate() As Integer
    Property iTaxYear() As Short
    Property iTaxMonth() As Short
    Property lSubcontractorCount() As Integer
    ''' <summary>
    ''' UnmanagedType.Currency sends the Decimal across COM as a 64-bit integer scaled by 10,000, so
    ''' only four decimal places survive; 12.34 crosses as 123400.
    ''' </summary>
    Property cTotal() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cWithheld() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cPaid() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sUser() As String
    Property sStatus() As String
    Property sCorrelationID() As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTACISSS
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
    ''' <summary>
    ''' iTaxYear and iTaxMonth are Short, so each key part holds values from -32768 to 32767.
    ''' </summary>
    Sub SearchByKey1(ByVal iTaxYear As Short, ByVal iTaxMonth As Short)
    Sub SearchByTaxYearTaxMonth(ByVal iTaxYear As Short, ByVal iTaxMonth As Short)
    Sub PopulateKey1()
    Sub SearchByKey2(ByVal sCorrelationID As String)
    Sub SearchByCorrelationID(ByVal sCorrelationID As String)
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
    ''' Only the concrete DalleNex.MTACISSS class is accepted, not IMTACISSS.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As DalleNex.MTACISSS) As Boolean
    Function Zap() As Boolean
End Interface
