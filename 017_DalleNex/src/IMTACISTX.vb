' Declares a table contract with twenty-six record properties alongside open, key search,
' navigation and write members. Five keys are declared: Key0 on lPmtBatch and Key3 on dPmtDate
' alone. The composite Key1, Key2 and Key4 all end with dPmtDate, after lNamID, after dRetDate, or
' after lNamID and sChqPrinted respectively. Each key has a numbered search, a named twin with the
' same parameters and a parameterless PopulateKeyN.
Imports System.Runtime.InteropServices

Public Interface IMTACISTX
    Property dRetDate() As Integer
    Property lNamID() As Integer
    Property sChqPrinted() As String
    Property dPmtDate() As Integer
    Property lPmtBatch() As Integer
    Property sCode() As String
    Property sVerificationStatus() As String
    Property sVerificationRef() As String
    Property sReturnRef() As String
    Property sType() As String
    Property sYEN() As String
    Property sCountry() As String
    Property sUTR() As String
    Property sChgWho() As String
    Property dChgDate() As Integer
    Property lCISTreatment() As Integer
    ''' <summary>
    ''' Each c-prefixed amount uses Currency marshaling, a 64-bit integer scaled by 10,000, so COM
    ''' clients see four decimal places; 1,000.5 crosses as 10005000.
    ''' </summary>
    Property cGrossPmtAllocAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cVATAllocAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCISOtherNonTaxableAllocAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCISOtherTaxableAllocAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' In VB a Decimal multiplied by a Single yields a Single. An expression like cGrossPmtAllocAmt
    ''' * sngCISRate therefore loses Decimal precision unless the rate is first converted with CDec.
    ''' </summary>
    Property sngCISRate() As Single
    Property cCISAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCISLabourAllocAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cCISMaterialsAllocAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sPayMethod() As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTACISTX
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0(ByVal lPmtBatch As Integer)
    Sub SearchByPmtBatch(ByVal lPmtBatch As Integer)
    Sub PopulateKey0()
    Sub SearchByKey1(ByVal lNamID As Integer, ByVal dPmtDate As Integer)
    Sub SearchByNamIDPmtDate(ByVal lNamID As Integer, ByVal dPmtDate As Integer)
    Sub PopulateKey1()
    Sub SearchByKey2(ByVal dRetDate As Integer, ByVal dPmtDate As Integer)
    Sub SearchByRetDatePmtDate(ByVal dRetDate As Integer, ByVal dPmtDate As Integer)
    Sub PopulateKey2()
    Sub SearchByKey3(ByVal dPmtDate As Integer)
    Sub SearchByPmtDate(ByVal dPmtDate As Integer)
    Sub PopulateKey3()
    Sub SearchByKey4(ByVal lNamID As Integer, ByVal sChqPrinted As String, ByVal dPmtDate As Integer)
    Sub SearchByNamIDChqPrintedPmtDate(ByVal lNamID As Integer, ByVal sChqPrinted As String, ByVal dPmtDate As Integer)
    Sub PopulateKey4()
    ''' <summary>
    ''' Every Find method takes an optional btrLock defaulting to btrLock.None. Because VB compiles
    ''' that default into each caller, calls that omit it keep passing None even if the declaration
    ''' later changes.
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
    ''' Only the concrete DalleNex.MTACISTX class is accepted here, so other IMTACISTX
    ''' implementations cannot be passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As DalleNex.MTACISTX) As Boolean
    Function Zap() As Boolean
End Interface
