' Declares the contract for an object that exposes one record's fields as properties alongside the
' members that open, search, navigate and change the table. One implementing object therefore
' serves for both the field values and the operations on them. Three numbered keys are declared.
' Each has a SearchByKeyN sub, a named twin with the same parameters, and a parameterless
' PopulateKeyN. The Find methods, Update, Insert, Zap, ReIndex, Open and Close all return Boolean.
Imports System.Runtime.InteropServices

Public Interface IMTACISSC
    Property lNamID() As Integer
    Property sPLCode() As String
    Property sBusType() As String
    Property sUseLegalName() As String
    Property sTradingName() As String
    Property sLegalName() As String
    Property sForename() As String
    Property sMiddlename() As String
    Property sSurname() As String
    Property sNINO() As String
    Property sUTR() As String
    Property sCoRegNo() As String
    ''' <summary>
    ''' dLastVerified is typed Integer rather than Date, as are dPre07ValidFrom and dPre07ValidTo,
    ''' so callers handle these values as plain Integers.
    ''' </summary>
    Property dLastVerified() As Integer
    Property sVerificationStatus() As String
    Property sVerificationRef() As String
    Property sPaymentFrequency() As String
    Property sPartnershipUTR() As String
    Property sPartnershipName() As String
    Property sPre07Type() As String
    Property sPre07CardOrCert() As String
    Property sPre07Reference() As String
    Property dPre07ValidFrom() As Integer
    Property dPre07ValidTo() As Integer
    Property sUnused() As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTACISSC
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' VB compiles optional defaults into each calling assembly. Changing "", btrOpen.Normal or
    ''' eTrxIDs.eTrxNone here only reaches callers once they are rebuilt.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0(ByVal lNamID As Integer)
    Sub SearchByNamID(ByVal lNamID As Integer)
    Sub PopulateKey0()
    Sub SearchByKey1(ByVal sPLCode As String)
    Sub SearchByPLCode(ByVal sPLCode As String)
    Sub PopulateKey1()
    Sub SearchByKey2(ByVal sVerificationStatus As String, ByVal sPLCode As String)
    Sub SearchByVerificationStatusPLCode(ByVal sVerificationStatus As String, ByVal sPLCode As String)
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
    ''' The parameter is the concrete DalleNex.MTACISSC class, not this interface, so any other
    ''' implementation of IMTACISSC cannot be passed here.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As DalleNex.MTACISSC) As Boolean
    Function Zap() As Boolean
End Interface
