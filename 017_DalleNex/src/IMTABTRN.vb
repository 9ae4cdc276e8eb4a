' Declare the bank-transaction table contract. IMTABTRN exposes the seven fields of the current
' row plus the Btrieve open, search, find and write operations, and IMTABTRNRecord repeats those
' fields with Clone alone. Three keys are offered, and each one has a SearchByKeyN method, a twin
' named after its fields, and a parameterless PopulateKeyN. The Find methods accept only a lock
' type, which defaults to btrLock.None, so their target must come from state the object already
' holds.
Option Explicit On

Imports DalleNex.Constants

''' <summary>
'''   Public Interface that represents a Bank Transaction table
''' </summary>
Public Interface IMTABTRN

#Region " Public Properties "
    Property iBankAcctNo() As Short
    Property iBatchLine() As Short
    Property lBatch() As Integer
    Property dStmtDate() As Integer
    Property lBankID() As Integer
    Property iSequence() As Short
    Property sUnused() As String
#End Region

#Region " Btrieve Interaction "
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTABTRN
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "",
                           Optional ByVal OpenMode As btrOpen = btrOpen.Normal,
                           Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' Key 0 combines account number, statement date and sequence; the named twin takes the same
    ''' three values in the same order.
    ''' </summary>
    Sub SearchByKey0(ByVal iBankAcctNo As Short, ByVal dStmtDate As Integer, ByVal iSequence As Short)
    Sub SearchByBankAcctNoStmtDateSequence(ByVal iBankAcctNo As Short, ByVal dStmtDate As Integer, ByVal iSequence As Short)
    Sub PopulateKey0()
    ''' <summary>
    ''' Key 1 shares iBankAcctNo with key 0 but pairs it with lBankID.
    ''' </summary>
    Sub SearchByKey1(ByVal iBankAcctNo As Short, ByVal lBankID As Integer)
    Sub SearchByBankAcctNoBankID(ByVal iBankAcctNo As Short, ByVal lBankID As Integer)
    Sub PopulateKey1()
    ''' <summary>
    ''' Key 2 is the single Integer lBatch.
    ''' </summary>
    Sub SearchByKey2(ByVal lBatch As Integer)
    Sub SearchByBatch(ByVal lBatch As Integer)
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
    ''' Accepts only the concrete MTABTRN class, not any IMTABTRN.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTABTRN) As Boolean
    Function Zap() As Boolean
#End Region

End Interface

''' <summary>
'''   Public Interface to the MTABTRNRecord Layout Type
''' </summary>
Public Interface IMTABTRNRecord

#Region " Public Properties "
    Property iBankAcctNo() As Short
    Property iBatchLine() As Short
    Property lBatch() As Integer
    Property dStmtDate() As Integer
    Property lBankID() As Integer
    Property iSequence() As Short
    Property sUnused() As String
#End Region

    ''' <summary>
    ''' Returns the record interface, so the copy has no Btrieve operations.
    ''' </summary>
    Function Clone() As IMTABTRNRecord

End Interface
