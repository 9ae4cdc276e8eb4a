' Declare the call-log table contract. IMTACALL exposes fourteen fields of the current call row
' and the Btrieve operations that open, search, find and write the file, and IMTACALLRecord
' repeats the same fourteen fields with only Clone. Three keys are offered, each with a
' SearchByKeyN method, a twin named after its fields, and a parameterless PopulateKeyN. The Find
' methods take only a lock type, which defaults to btrLock.None, so their target comes from values
' already set on the object.
Option Explicit On

Imports DalleNex.Constants

''' <summary>
'''   Public Interface that represents the call log table
''' </summary>
Public Interface IMTACALL

#Region " Public Properties "
    Property lCallId() As Integer
    Property dDate() As Integer
    ''' <summary>
    ''' Time is held as an Integer; both key 1 and key 2 end with dDate and then tTime.
    ''' </summary>
    Property tTime() As Integer
    Property lBatch() As Integer
    Property sCallType() As String
    Property sCode() As String
    Property sMethodType() As String
    Property sWho() As String
    Property sSpokeTo() As String
    Property sNotes() As String
    Property sSubType() As String
    Property sProgram() As String
    Property lVarNoteId() As Integer
    Property sUnused() As String
#End Region

#Region " Btrieve Interaction "
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTACALL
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
    ''' Key 0 is the single Integer lCallId.
    ''' </summary>
    Sub SearchByKey0(ByVal lCallId As Integer)
    Sub SearchByCallId(ByVal lCallId As Integer)
    Sub PopulateKey0()
    ''' <summary>
    ''' Four values go in: call type, code, date and time; the named twin takes the same four in the
    ''' same order.
    ''' </summary>
    Sub SearchByKey1(ByVal sCallType As String, ByVal sCode As String, ByVal dDate As Integer, ByVal tTime As Integer)
    Sub SearchByCallTypeCodeDateTime(ByVal sCallType As String, ByVal sCode As String, ByVal dDate As Integer, ByVal tTime As Integer)
    Sub PopulateKey1()
    ''' <summary>
    ''' Key 2 replaces key 1's type-and-code prefix with lBatch and keeps date and time as its tail.
    ''' </summary>
    Sub SearchByKey2(ByVal lBatch As Integer, ByVal dDate As Integer, ByVal tTime As Integer)
    Sub SearchByBatchDateTime(ByVal lBatch As Integer, ByVal dDate As Integer, ByVal tTime As Integer)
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
    ''' Takes the concrete MTACALL class rather than the interface.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTACALL) As Boolean
    Function Zap() As Boolean
#End Region

End Interface

''' <summary>
'''   Public Interface to the MTACALLRecord Layout Type
''' </summary>
Public Interface IMTACALLRecord

#Region " Public Properties "
    Property lCallId() As Integer
    Property dDate() As Integer
    Property tTime() As Integer
    Property lBatch() As Integer
    Property sCallType() As String
    Property sCode() As String
    Property sMethodType() As String
    Property sWho() As String
    Property sSpokeTo() As String
    Property sNotes() As String
    Property sSubType() As String
    Property sProgram() As String
    Property lVarNoteId() As Integer
    Property sUnused() As String
#End Region

    ''' <summary>
    ''' Clone returns the record interface, which has no file operations.
    ''' </summary>
    Function Clone() As IMTACALLRecord

End Interface
