' Wraps five record types, each in a class that pairs a private CRT_ object with a DBT_ object.
' The CRT_ object carries every open, search, find, insert, update, re-index, Zap and close call.
' The DBT_ object holds the field values that the properties read and write. Each constructor gets
' its DBT_ object from the CRT_ object's CreateDBT, and every Find and Insert call replaces it
' with a fresh one, so field values must be read after the call that positions on a record. The
' Search and Populate subs only pass key values on to the CRT_ object, while the Boolean Find
' functions report the outcome.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices


''' <summary>
''' Record wrapper with two fields, lUniqueID and sDescription, and one key, Key0, which takes a
''' lUniqueID. Apart from the two properties, every member forwards to oBtr or reads oDBT.
''' </summary>
Public Class MTAPCRST
    Implements IMTAPCRST
''' <summary>
''' Performs every table operation for this wrapper. It is assigned only in New, so Open, each
''' Search, Find, Insert, Update and Close act on the same instance for the wrapper's whole life.
''' </summary>
Private oBtr As CRT_BTCRST
''' <summary>
''' Holds the current record's fields. It is Friend rather than Private so that Clone and
''' InsertFromSimilarTable can reach the oDBT of another instance. It is reassigned after every Find
''' and Insert, so a reference taken earlier points at the old holder.
''' </summary>
Friend oDBT As DBT_BTCRST

Public Sub New()
    Try


        ' oBtr has to exist before CreateDBT can be called on it, so this order is fixed. If
        ' either step throws, the Catch rethrows to the caller and no object is returned.
        oBtr = New CRT_BTCRST
        oDBT = oBtr.CreateDBT()

    Catch ex As Exception
        Throw ex
    End Try
End Sub

'================================================================
Public Property lUniqueID() As Integer Implements IMTAPCRST.lUniqueID
    Get
        ' Reads straight from the current oDBT, so the value changes whenever a Find or Insert
        ' swaps that holder.
        lUniqueID = oDBT.lUniqueID
    End Get
    Set(ByVal Value As Integer)
        oDBT.lUniqueID = Value
    End Set
End Property
Public Property sDescription() As String Implements IMTAPCRST.sDescription
    Get
        sDescription = oDBT.sDescription
    End Get
    Set(ByVal Value As String)
        oDBT.sDescription = Value
    End Set
End Property


Public Function RecordLengthIsValid() As Boolean Implements IMTAPCRST.RecordLengthIsValid
    ' The first = assigns the function result and the second compares, so this is True only when
    ' oBtr.Length equals oDBT.TBLLEN(). For example, 120 and 120 give True, while 120 and 118 give
    ' False.
    RecordLengthIsValid = oBtr.Length = oDBT.TBLLEN()
End Function

''' <summary>
''' Every other operation returns at most a Boolean, so this integer from oBtr is the only detailed
''' status the wrapper exposes.
''' </summary>
Public Function GetLastError() As Integer Implements IMTAPCRST.GetLastError
    GetLastError = oBtr.GetLastError
End Function

Public Function Clone() As IMTAPCRST Implements IMTAPCRST.Clone

    ' New MTAPCRST runs the constructor, so the copy gets its own oBtr and oDBT. New never calls
    ' Open, so the copy's oBtr has not been opened by anything in this class.
    Dim myClonedObject As New MTAPCRST
    ' Hands this instance's myBuffer to InitArray on the copy's buffer. From then on, property
    ' setters on each wrapper write only to that wrapper's own oDBT.
    myClonedObject.oDBT.myBuffer.InitArray(oDBT.myBuffer)
    Clone = myClonedObject

End Function

Public Function CRC() As Integer Implements IMTAPCRST.CRC
    ' Taken from the current record holder, so the result belongs to whatever record the last Find
    ' or Insert left in oDBT.
    CRC = oDBT.CRC()
End Function

Public ReadOnly Property TableName() As String Implements IMTAPCRST.TableName
    Get
        TableName = oBtr.TableName
    End Get
End Property

Public ReadOnly Property Count() As Integer Implements IMTAPCRST.Count
    Get
        Count = oBtr.Count
    End Get
End Property

Public ReadOnly Property Length() As Integer Implements IMTAPCRST.Length
    Get
        ' This is the figure RecordLengthIsValid compares with oDBT.TBLLEN().
        Length = oBtr.Length
    End Get
End Property

Public Function ReIndex() As Boolean Implements IMTAPCRST.ReIndex
    ReIndex = oBtr.ReIndex
End Function

Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAPCRST.Open
    ' All four arguments, defaults included, go to oBtr unchanged. The constructor does not open
    ' anything, so the caller decides when Open runs.
    Open = oBtr.Open(DataPath, FileName, OpenMode, TrxID)
End Function

Public Function Close() As Boolean Implements IMTAPCRST.Close
    Close = oBtr.Close()
End Function

Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTAPCRST.SearchByKey0
    ' Returns nothing and leaves oDBT alone. Only the Find functions that follow report a result
    ' and refresh the fields.
    oBtr.SearchByKey0(lUniqueID)
End Sub

Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTAPCRST.SearchByUniqueID
    ' An alias that makes exactly the same oBtr.SearchByKey0 call as SearchByKey0.
    oBtr.SearchByKey0(lUniqueID)
End Sub

Public Sub PopulateKey0() Implements IMTAPCRST.PopulateKey0
    ' Takes no key value from the caller and passes none on.
    oBtr.PopulateKey0()
End Sub

Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRST.FindLessOrEqual
    ' Keeps oBtr's Boolean as the result before touching oDBT, so the refresh on the next line
    ' cannot change what the caller sees.
    FindLessOrEqual = oBtr.FindLessOrEqual(LockType)
    ' oDBT is replaced with a new CreateDBT result whether the find returned True or False. Check
    ' the Boolean before reading properties. Values set on the old holder before this call are no
    ' longer reachable through this wrapper.
    oDBT = oBtr.CreateDBT
End Function

Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRST.FindLessThan
    FindLessThan = oBtr.FindLessThan(LockType)
    ' Same refresh as in FindLessOrEqual: the new holder is taken even on a False result.
    oDBT = oBtr.CreateDBT
End Function

Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRST.FindLast
    FindLast = oBtr.FindLast(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRST.FindPrevious
    FindPrevious = oBtr.FindPrevious(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRST.FindExact
    FindExact = oBtr.FindExact(LockType)
    ' Same pattern as the other Find functions: the result comes from oBtr, then oDBT is replaced
    ' unconditionally.
    oDBT = oBtr.CreateDBT
End Function

Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRST.FindNext
    FindNext = oBtr.FindNext(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRST.FindFirst
    FindFirst = oBtr.FindFirst(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRST.FindNearest
    FindNearest = oBtr.FindNearest(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function Update() As Boolean Implements IMTAPCRST.Update
    ' No record is passed to oBtr.Update, and unlike Insert, oDBT is not replaced afterwards, so
    ' the property values stay readable from the same holder.
    Update = oBtr.Update()
End Function

Public Function Insert() As Boolean Implements IMTAPCRST.Insert
    ' Passing Me makes the wrapper its own source, so plain inserts and copies from another
    ' wrapper share the single sequence in InsertFromSimilarTable.
    Insert = InsertFromSimilarTable(Me)
End Function

Public Function InsertFromSimilarTable(ByVal Table As MTAPCRST) As Boolean Implements IMTAPCRST.InsertFromSimilarTable
    ' The source's oDBT is reachable because it is Friend. Its Clone result is handed to
    ' oBtr.Find, and Find's return value is discarded. The source can be a second wrapper of this
    ' class with its own open oBtr.
    oBtr.Find(Table.oDBT.Clone)
    ' Only the Insert result becomes the Boolean returned to the caller.
    InsertFromSimilarTable = oBtr.Insert
    ' The holder is refreshed whether or not the insert succeeded, so values set before Insert are
    ' read back from the new holder, not from the one the caller filled.
    oDBT = oBtr.CreateDBT
End Function

Public Function Zap() As Boolean Implements IMTAPCRST.Zap
    ' Forwards to oBtr with no arguments and leaves oDBT as it was.
    Zap = oBtr.Zap
End Function
End Class

''' <summary>
''' Record wrapper with lUniqueID, sCode, sDescription, sDefault, sAllowPostings, sAllowDeletion and
''' sUnused. It has three keys: Key0 takes lUniqueID, Key1 takes sCode and Key2 takes sDefault. The
''' rest follows the same forwarding and refresh rules as MTAPCRST.
''' </summary>
Public Class MTAPCSTS
    Implements IMTAPCSTS
Private oBtr As CRT_BTCSTS
''' <summary>
''' Friend so Clone and InsertFromSimilarTable can read or fill another MTAPCSTS's holder. Find and
''' Insert replace it.
''' </summary>
Friend oDBT As DBT_BTCSTS

Public Sub New()
    Try


        ' Creates oBtr before asking it for the holder. A failure in either call is rethrown and
        ' construction fails.
        oBtr = New CRT_BTCSTS
        oDBT = oBtr.CreateDBT()

    Catch ex As Exception
        Throw ex
    End Try
End Sub

'================================================================
Public Property lUniqueID() As Integer Implements IMTAPCSTS.lUniqueID
    Get
        lUniqueID = oDBT.lUniqueID
    End Get
    Set(ByVal Value As Integer)
        oDBT.lUniqueID = Value
    End Set
End Property
Public Property sCode() As String Implements IMTAPCSTS.sCode
    Get
        sCode = oDBT.sCode
    End Get
    Set(ByVal Value As String)
        oDBT.sCode = Value
    End Set
End Property
Public Property sDescription() As String Implements IMTAPCSTS.sDescription
    Get
        sDescription = oDBT.sDescription
    End Get
    Set(ByVal Value As String)
        oDBT.sDescription = Value
    End Set
End Property
Public Property sDefault() As String Implements IMTAPCSTS.sDefault
    Get
        sDefault = oDBT.sDefault
    End Get
    Set(ByVal Value As String)
        oDBT.sDefault = Value
    End Set
End Property
Public Property sAllowPostings() As String Implements IMTAPCSTS.sAllowPostings
    Get
        sAllowPostings = oDBT.sAllowPostings
    End Get
    Set(ByVal Value As String)
        oDBT.sAllowPostings = Value
    End Set
End Property
Public Property sAllowDeletion() As String Implements IMTAPCSTS.sAllowDeletion
    Get
        sAllowDeletion = oDBT.sAllowDeletion
    End Get
    Set(ByVal Value As String)
        oDBT.sAllowDeletion = Value
    End Set
End Property
Public Property sUnused() As String Implements IMTAPCSTS.sUnused
    Get
        sUnused = oDBT.sUnused
    End Get
    Set(ByVal Value As String)
        oDBT.sUnused = Value
    End Set
End Property


Public Function RecordLengthIsValid() As Boolean Implements IMTAPCSTS.RecordLengthIsValid
    ' True only when oBtr.Length and oDBT.TBLLEN() are equal. The left = is the assignment, the
    ' right = the comparison.
    RecordLengthIsValid = oBtr.Length = oDBT.TBLLEN()
End Function

Public Function GetLastError() As Integer Implements IMTAPCSTS.GetLastError
    ' Only source of a numeric status: the Find, Insert, Update, ReIndex and Zap calls give back
    ' just True or False.
    GetLastError = oBtr.GetLastError
End Function

Public Function Clone() As IMTAPCSTS Implements IMTAPCSTS.Clone

    Dim myClonedObject As New MTAPCSTS
    ' The copy comes from its own constructor with its own oBtr, which Open has not been called
    ' on. Only the buffer contents are taken from this wrapper.
    myClonedObject.oDBT.myBuffer.InitArray(oDBT.myBuffer)
    Clone = myClonedObject

End Function

Public Function CRC() As Integer Implements IMTAPCSTS.CRC
    CRC = oDBT.CRC()
End Function

Public ReadOnly Property TableName() As String Implements IMTAPCSTS.TableName
    Get
        TableName = oBtr.TableName
    End Get
End Property

Public ReadOnly Property Count() As Integer Implements IMTAPCSTS.Count
    Get
        Count = oBtr.Count
    End Get
End Property

Public ReadOnly Property Length() As Integer Implements IMTAPCSTS.Length
    Get
        Length = oBtr.Length
    End Get
End Property

Public Function ReIndex() As Boolean Implements IMTAPCSTS.ReIndex
    ReIndex = oBtr.ReIndex
End Function

Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAPCSTS.Open
    ' Forwards all four values, defaults included, to oBtr.
    Open = oBtr.Open(DataPath, FileName, OpenMode, TrxID)
End Function

Public Function Close() As Boolean Implements IMTAPCSTS.Close
    Close = oBtr.Close()
End Function

Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTAPCSTS.SearchByKey0
    oBtr.SearchByKey0(lUniqueID)
End Sub

Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTAPCSTS.SearchByUniqueID
    ' Alias for SearchByKey0: the same oBtr call with the same argument.
    oBtr.SearchByKey0(lUniqueID)
End Sub

Public Sub PopulateKey0() Implements IMTAPCSTS.PopulateKey0
    oBtr.PopulateKey0()
End Sub

Public Sub SearchByKey1(ByVal sCode As String) Implements IMTAPCSTS.SearchByKey1
    ' Passes the code string on as given, without trimming or padding it.
    oBtr.SearchByKey1(sCode)
End Sub

Public Sub SearchByCode(ByVal sCode As String) Implements IMTAPCSTS.SearchByCode
    ' Alias for SearchByKey1.
    oBtr.SearchByKey1(sCode)
End Sub

Public Sub PopulateKey1() Implements IMTAPCSTS.PopulateKey1
    oBtr.PopulateKey1()
End Sub

Public Sub SearchByKey2(ByVal sDefault As String) Implements IMTAPCSTS.SearchByKey2
    oBtr.SearchByKey2(sDefault)
End Sub

Public Sub SearchByDefault(ByVal sDefault As String) Implements IMTAPCSTS.SearchByDefault
    ' Alias for SearchByKey2: it calls oBtr.SearchByKey2 with sDefault.
    oBtr.SearchByKey2(sDefault)
End Sub

Public Sub PopulateKey2() Implements IMTAPCSTS.PopulateKey2
    oBtr.PopulateKey2()
End Sub

Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCSTS.FindLessOrEqual
    FindLessOrEqual = oBtr.FindLessOrEqual(LockType)
    ' oDBT is swapped for a new CreateDBT result on both True and False returns, so check the
    ' Boolean before reading sCode or the other properties.
    oDBT = oBtr.CreateDBT
End Function

Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCSTS.FindLessThan
    FindLessThan = oBtr.FindLessThan(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCSTS.FindLast
    FindLast = oBtr.FindLast(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCSTS.FindPrevious
    FindPrevious = oBtr.FindPrevious(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCSTS.FindExact
    FindExact = oBtr.FindExact(LockType)
    ' Follows the same order as every other Find: the oBtr result is kept, then oDBT is replaced
    ' regardless.
    oDBT = oBtr.CreateDBT
End Function

Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCSTS.FindNext
    FindNext = oBtr.FindNext(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCSTS.FindFirst
    FindFirst = oBtr.FindFirst(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCSTS.FindNearest
    FindNearest = oBtr.FindNearest(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function Update() As Boolean Implements IMTAPCSTS.Update
    ' Passes no record. oDBT is left as it is after the call.
    Update = oBtr.Update()
End Function

Public Function Insert() As Boolean Implements IMTAPCSTS.Insert
    ' Reuses InsertFromSimilarTable with this wrapper as the source.
    Insert = InsertFromSimilarTable(Me)
End Function

Public Function InsertFromSimilarTable(ByVal Table As MTAPCSTS) As Boolean Implements IMTAPCSTS.InsertFromSimilarTable
    ' Clones the source holder for oBtr.Find. Find's result is ignored, and Insert's result is
    ' returned.
    oBtr.Find(Table.oDBT.Clone)
    InsertFromSimilarTable = oBtr.Insert
    ' The refreshed holder replaces the one the caller filled, even when Insert fails.
    oDBT = oBtr.CreateDBT
End Function

Public Function Zap() As Boolean Implements IMTAPCSTS.Zap
    Zap = oBtr.Zap
End Function
End Class

''' <summary>
''' Record wrapper with project, cost-code, batch, date, resource, revenue-code, quantity and money
''' fields. It has six keys: Key0 takes lUniqueID, Key2 takes lBatchNo, and Keys 1, 3, 4 and 5 each
''' take an ID followed by dTrxDate.
''' </summary>
Public Class MTAPCTRN
    Implements IMTAPCTRN
Private oBtr As CRT_BTCTRN
''' <summary>
''' Friend for the same cross-instance access as in the other wrappers. Find and Insert replace it.
''' </summary>
Friend oDBT As DBT_BTCTRN

Public Sub New()
    Try


        ' oBtr is built first because the holder comes from its CreateDBT. Any exception is
        ' rethrown, so no partly built object reaches the caller.
        oBtr = New CRT_BTCTRN
        oDBT = oBtr.CreateDBT()

    Catch ex As Exception
        Throw ex
    End Try
End Sub

'================================================================
Public Property lUniqueID() As Integer Implements IMTAPCTRN.lUniqueID
    Get
        lUniqueID = oDBT.lUniqueID
    End Get
    Set(ByVal Value As Integer)
        oDBT.lUniqueID = Value
    End Set
End Property
Public Property lProjectID() As Integer Implements IMTAPCTRN.lProjectID
    Get
        lProjectID = oDBT.lProjectID
    End Get
    Set(ByVal Value As Integer)
        oDBT.lProjectID = Value
    End Set
End Property
Public Property lCostCodeID() As Integer Implements IMTAPCTRN.lCostCodeID
    Get
        lCostCodeID = oDBT.lCostCodeID
    End Get
    Set(ByVal Value As Integer)
        oDBT.lCostCodeID = Value
    End Set
End Property
Public Property lBatchNo() As Integer Implements IMTAPCTRN.lBatchNo
    Get
        lBatchNo = oDBT.lBatchNo
    End Get
    Set(ByVal Value As Integer)
        oDBT.lBatchNo = Value
    End Set
End Property
''' <summary>
''' Stored and returned as an Integer. The property applies no conversion to or from a date type.
''' </summary>
Public Property dTrxDate() As Integer Implements IMTAPCTRN.dTrxDate
    Get
        dTrxDate = oDBT.dTrxDate
    End Get
    Set(ByVal Value As Integer)
        oDBT.dTrxDate = Value
    End Set
End Property
Public Property sTrxSource() As String Implements IMTAPCTRN.sTrxSource
    Get
        sTrxSource = oDBT.sTrxSource
    End Get
    Set(ByVal Value As String)
        oDBT.sTrxSource = Value
    End Set
End Property
Public Property sTrxType() As String Implements IMTAPCTRN.sTrxType
    Get
        sTrxType = oDBT.sTrxType
    End Get
    Set(ByVal Value As String)
        oDBT.sTrxType = Value
    End Set
End Property
Public Property sTrxSubType() As String Implements IMTAPCTRN.sTrxSubType
    Get
        sTrxSubType = oDBT.sTrxSubType
    End Get
    Set(ByVal Value As String)
        oDBT.sTrxSubType = Value
    End Set
End Property
Public Property XXXsReference() As String Implements IMTAPCTRN.XXXsReference
    Get
        XXXsReference = oDBT.XXXsReference
    End Get
    Set(ByVal Value As String)
        oDBT.XXXsReference = Value
    End Set
End Property
Public Property sDescription() As String Implements IMTAPCTRN.sDescription
    Get
        sDescription = oDBT.sDescription
    End Get
    Set(ByVal Value As String)
        oDBT.sDescription = Value
    End Set
End Property
Public Property lResourceID() As Integer Implements IMTAPCTRN.lResourceID
    Get
        lResourceID = oDBT.lResourceID
    End Get
    Set(ByVal Value As Integer)
        oDBT.lResourceID = Value
    End Set
End Property
''' <summary>
''' A Single holds about seven significant digits, so quantities with more digits than that are
''' rounded when stored here.
''' </summary>
Public Property sngQuantity() As Single Implements IMTAPCTRN.sngQuantity
    Get
        sngQuantity = oDBT.sngQuantity
    End Get
    Set(ByVal Value As Single)
        oDBT.sngQuantity = Value
    End Set
End Property
''' <summary>
''' MarshalAs Currency on the return value and on the setter argument makes interop callers see an
''' OLE Currency, a 64-bit integer scaled by 10,000. For example, 12.3456 crosses as 123456, and any
''' fifth decimal place is rounded away in that conversion.
''' </summary>
Public Property cRate() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPCTRN.cRate
    Get
        cRate = oDBT.cRate
    End Get
    Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
        oDBT.cRate = Value
    End Set
End Property
''' <summary>
''' Uses the same Currency marshalling as cRate, in both directions.
''' </summary>
Public Property cNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPCTRN.cNetAmt
    Get
        cNetAmt = oDBT.cNetAmt
    End Get
    Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
        oDBT.cNetAmt = Value
    End Set
End Property
''' <summary>
''' Uses the same Currency marshalling as cRate, in both directions.
''' </summary>
Public Property cVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPCTRN.cVATAmt
    Get
        cVATAmt = oDBT.cVATAmt
    End Get
    Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
        oDBT.cVATAmt = Value
    End Set
End Property
Public Property lRevCodeID() As Integer Implements IMTAPCTRN.lRevCodeID
    Get
        lRevCodeID = oDBT.lRevCodeID
    End Get
    Set(ByVal Value As Integer)
        oDBT.lRevCodeID = Value
    End Set
End Property
Public Property sTrxRef() As String Implements IMTAPCTRN.sTrxRef
    Get
        sTrxRef = oDBT.sTrxRef
    End Get
    Set(ByVal Value As String)
        oDBT.sTrxRef = Value
    End Set
End Property
Public Property sUnused() As String Implements IMTAPCTRN.sUnused
    Get
        sUnused = oDBT.sUnused
    End Get
    Set(ByVal Value As String)
        oDBT.sUnused = Value
    End Set
End Property


Public Function RecordLengthIsValid() As Boolean Implements IMTAPCTRN.RecordLengthIsValid
    ' Compares oBtr.Length with oDBT.TBLLEN(). The result is True only when the two are equal.
    RecordLengthIsValid = oBtr.Length = oDBT.TBLLEN()
End Function

Public Function GetLastError() As Integer Implements IMTAPCTRN.GetLastError
    GetLastError = oBtr.GetLastError
End Function

Public Function Clone() As IMTAPCTRN Implements IMTAPCTRN.Clone

    Dim myClonedObject As New MTAPCTRN
    ' Only the holder's buffer is copied into the new wrapper. Its oBtr comes fresh from the
    ' constructor, and Open has not been called on it.
    myClonedObject.oDBT.myBuffer.InitArray(oDBT.myBuffer)
    Clone = myClonedObject

End Function

Public Function CRC() As Integer Implements IMTAPCTRN.CRC
    CRC = oDBT.CRC()
End Function

Public ReadOnly Property TableName() As String Implements IMTAPCTRN.TableName
    Get
        TableName = oBtr.TableName
    End Get
End Property

Public ReadOnly Property Count() As Integer Implements IMTAPCTRN.Count
    Get
        Count = oBtr.Count
    End Get
End Property

Public ReadOnly Property Length() As Integer Implements IMTAPCTRN.Length
    Get
        Length = oBtr.Length
    End Get
End Property

Public Function ReIndex() As Boolean Implements IMTAPCTRN.ReIndex
    ReIndex = oBtr.ReIndex
End Function

Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAPCTRN.Open
    ' Passes path, file name, mode and transaction ID to oBtr unchanged.
    Open = oBtr.Open(DataPath, FileName, OpenMode, TrxID)
End Function

Public Function Close() As Boolean Implements IMTAPCTRN.Close
    Close = oBtr.Close()
End Function

Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTAPCTRN.SearchByKey0
    oBtr.SearchByKey0(lUniqueID)
End Sub

Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTAPCTRN.SearchByUniqueID
    ' Alias for SearchByKey0.
    oBtr.SearchByKey0(lUniqueID)
End Sub

Public Sub PopulateKey0() Implements IMTAPCTRN.PopulateKey0
    oBtr.PopulateKey0()
End Sub

Public Sub SearchByKey1(ByVal lProjectID As Integer, ByVal dTrxDate As Integer) Implements IMTAPCTRN.SearchByKey1
    ' Forwards both values in this order, project ID then date, matching the parameter order of
    ' oBtr.SearchByKey1.
    oBtr.SearchByKey1(lProjectID, dTrxDate)
End Sub

Public Sub SearchByProjectIDTrxDate(ByVal lProjectID As Integer, ByVal dTrxDate As Integer) Implements IMTAPCTRN.SearchByProjectIDTrxDate
    ' Alias for SearchByKey1, with the same argument order.
    oBtr.SearchByKey1(lProjectID, dTrxDate)
End Sub

Public Sub PopulateKey1() Implements IMTAPCTRN.PopulateKey1
    oBtr.PopulateKey1()
End Sub

Public Sub SearchByKey2(ByVal lBatchNo As Integer) Implements IMTAPCTRN.SearchByKey2
    oBtr.SearchByKey2(lBatchNo)
End Sub

Public Sub SearchByBatchNo(ByVal lBatchNo As Integer) Implements IMTAPCTRN.SearchByBatchNo
    ' Alias for SearchByKey2.
    oBtr.SearchByKey2(lBatchNo)
End Sub

Public Sub PopulateKey2() Implements IMTAPCTRN.PopulateKey2
    oBtr.PopulateKey2()
End Sub

Public Sub SearchByKey3(ByVal lCostCodeID As Integer, ByVal dTrxDate As Integer) Implements IMTAPCTRN.SearchByKey3
    ' Cost-code ID first and date second, passed in that order to oBtr.SearchByKey3.
    oBtr.SearchByKey3(lCostCodeID, dTrxDate)
End Sub

Public Sub SearchByCostCodeIDTrxDate(ByVal lCostCodeID As Integer, ByVal dTrxDate As Integer) Implements IMTAPCTRN.SearchByCostCodeIDTrxDate
    ' Alias for SearchByKey3.
    oBtr.SearchByKey3(lCostCodeID, dTrxDate)
End Sub

Public Sub PopulateKey3() Implements IMTAPCTRN.PopulateKey3
    oBtr.PopulateKey3()
End Sub

Public Sub SearchByKey4(ByVal lResourceID As Integer, ByVal dTrxDate As Integer) Implements IMTAPCTRN.SearchByKey4
    ' Resource ID then date, forwarded in that order.
    oBtr.SearchByKey4(lResourceID, dTrxDate)
End Sub

Public Sub SearchByResourceIDTrxDate(ByVal lResourceID As Integer, ByVal dTrxDate As Integer) Implements IMTAPCTRN.SearchByResourceIDTrxDate
    ' Alias for SearchByKey4.
    oBtr.SearchByKey4(lResourceID, dTrxDate)
End Sub

Public Sub PopulateKey4() Implements IMTAPCTRN.PopulateKey4
    oBtr.PopulateKey4()
End Sub

Public Sub SearchByKey5(ByVal lRevCodeID As Integer, ByVal dTrxDate As Integer) Implements IMTAPCTRN.SearchByKey5
    ' Revenue-code ID then date, forwarded in that order.
    oBtr.SearchByKey5(lRevCodeID, dTrxDate)
End Sub

Public Sub SearchByRevCodeIDTrxDate(ByVal lRevCodeID As Integer, ByVal dTrxDate As Integer) Implements IMTAPCTRN.SearchByRevCodeIDTrxDate
    ' Alias for SearchByKey5.
    oBtr.SearchByKey5(lRevCodeID, dTrxDate)
End Sub

Public Sub PopulateKey5() Implements IMTAPCTRN.PopulateKey5
    oBtr.PopulateKey5()
End Sub

Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCTRN.FindLessOrEqual
    FindLessOrEqual = oBtr.FindLessOrEqual(LockType)
    ' oDBT is replaced whether or not a record was found, so money and quantity properties read
    ' after a False result come from the new holder.
    oDBT = oBtr.CreateDBT
End Function

Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCTRN.FindLessThan
    FindLessThan = oBtr.FindLessThan(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCTRN.FindLast
    FindLast = oBtr.FindLast(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCTRN.FindPrevious
    FindPrevious = oBtr.FindPrevious(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCTRN.FindExact
    FindExact = oBtr.FindExact(LockType)
    ' Same sequence as the other Find functions: keep oBtr's result, then refresh oDBT.
    oDBT = oBtr.CreateDBT
End Function

Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCTRN.FindNext
    FindNext = oBtr.FindNext(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCTRN.FindFirst
    FindFirst = oBtr.FindFirst(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCTRN.FindNearest
    FindNearest = oBtr.FindNearest(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function Update() As Boolean Implements IMTAPCTRN.Update
    ' No record is handed over and oDBT is not refreshed, unlike after Insert.
    Update = oBtr.Update()
End Function

Public Function Insert() As Boolean Implements IMTAPCTRN.Insert
    ' Uses the wrapper itself as the source for InsertFromSimilarTable.
    Insert = InsertFromSimilarTable(Me)
End Function

Public Function InsertFromSimilarTable(ByVal Table As MTAPCTRN) As Boolean Implements IMTAPCTRN.InsertFromSimilarTable
    ' The source holder's Clone goes to oBtr.Find, whose return value is dropped. Only Insert's
    ' outcome is reported.
    oBtr.Find(Table.oDBT.Clone)
    InsertFromSimilarTable = oBtr.Insert
    ' Replaces the holder after the insert whatever its result.
    oDBT = oBtr.CreateDBT
End Function

Public Function Zap() As Boolean Implements IMTAPCTRN.Zap
    Zap = oBtr.Zap
End Function
End Class

''' <summary>
''' Record wrapper with codes, name, an indexed address, contact, usage dates and counts, type and
''' delivery fields. Its one key, Key0, takes three strings in the order sType, sDCode, sSuppCode.
''' </summary>
Public Class MTAPDEL
    Implements IMTAPDEL
Private oBtr As CRT_BTDEL
''' <summary>
''' Friend so Clone and InsertFromSimilarTable can use another MTAPDEL's holder. Find and Insert
''' replace it.
''' </summary>
Friend oDBT As DBT_BTDEL

Public Sub New()
    Try


        ' oBtr must exist before CreateDBT is called on it. Failures are rethrown to the caller.
        oBtr = New CRT_BTDEL
        oDBT = oBtr.CreateDBT()

    Catch ex As Exception
        Throw ex
    End Try
End Sub

'================================================================
Public Property sDCode() As String Implements IMTAPDEL.sDCode
    Get
        sDCode = oDBT.sDCode
    End Get
    Set(ByVal Value As String)
        oDBT.sDCode = Value
    End Set
End Property
Public Property sSuppCode() As String Implements IMTAPDEL.sSuppCode
    Get
        sSuppCode = oDBT.sSuppCode
    End Get
    Set(ByVal Value As String)
        oDBT.sSuppCode = Value
    End Set
End Property
Public Property sName() As String Implements IMTAPDEL.sName
    Get
        sName = oDBT.sName
    End Get
    Set(ByVal Value As String)
        oDBT.sName = Value
    End Set
End Property
''' <summary>
''' The only property here without an Implements clause, so it is reachable through the MTAPDEL
''' class type but not through IMTAPDEL. The valid range of x is whatever oDBT.sAddr accepts, since
''' x is passed through unchecked.
''' </summary>
Public Property sAddr(ByVal x As Integer) As String
    Get
        sAddr = oDBT.sAddr(x)
    End Get
    Set(ByVal Value As String)
        oDBT.sAddr(x) = Value
    End Set
End Property
Public Property sPostcode() As String Implements IMTAPDEL.sPostcode
    Get
        sPostcode = oDBT.sPostcode
    End Get
    Set(ByVal Value As String)
        oDBT.sPostcode = Value
    End Set
End Property
Public Property sCountry() As String Implements IMTAPDEL.sCountry
    Get
        sCountry = oDBT.sCountry
    End Get
    Set(ByVal Value As String)
        oDBT.sCountry = Value
    End Set
End Property
Public Property sContact() As String Implements IMTAPDEL.sContact
    Get
        sContact = oDBT.sContact
    End Get
    Set(ByVal Value As String)
        oDBT.sContact = Value
    End Set
End Property
Public Property sEmail() As String Implements IMTAPDEL.sEmail
    Get
        sEmail = oDBT.sEmail
    End Get
    Set(ByVal Value As String)
        oDBT.sEmail = Value
    End Set
End Property
Public Property stel() As String Implements IMTAPDEL.stel
    Get
        stel = oDBT.stel
    End Get
    Set(ByVal Value As String)
        oDBT.stel = Value
    End Set
End Property
Public Property sFax() As String Implements IMTAPDEL.sFax
    Get
        sFax = oDBT.sFax
    End Get
    Set(ByVal Value As String)
        oDBT.sFax = Value
    End Set
End Property
Public Property sECCode() As String Implements IMTAPDEL.sECCode
    Get
        sECCode = oDBT.sECCode
    End Get
    Set(ByVal Value As String)
        oDBT.sECCode = Value
    End Set
End Property
Public Property dFirstUsed() As Integer Implements IMTAPDEL.dFirstUsed
    Get
        dFirstUsed = oDBT.dFirstUsed
    End Get
    Set(ByVal Value As Integer)
        oDBT.dFirstUsed = Value
    End Set
End Property
Public Property dLastUsed() As Integer Implements IMTAPDEL.dLastUsed
    Get
        dLastUsed = oDBT.dLastUsed
    End Get
    Set(ByVal Value As Integer)
        oDBT.dLastUsed = Value
    End Set
End Property
Public Property lTimesUsed() As Integer Implements IMTAPDEL.lTimesUsed
    Get
        lTimesUsed = oDBT.lTimesUsed
    End Get
    Set(ByVal Value As Integer)
        oDBT.lTimesUsed = Value
    End Set
End Property
Public Property sType() As String Implements IMTAPDEL.sType
    Get
        sType = oDBT.sType
    End Get
    Set(ByVal Value As String)
        oDBT.sType = Value
    End Set
End Property
Public Property sISDelTerms() As String Implements IMTAPDEL.sISDelTerms
    Get
        sISDelTerms = oDBT.sISDelTerms
    End Get
    Set(ByVal Value As String)
        oDBT.sISDelTerms = Value
    End Set
End Property
''' <summary>
''' Declared Short, so values outside -32768 to 32767 cannot be assigned.
''' </summary>
Public Property iISDelMode() As Short Implements IMTAPDEL.iISDelMode
    Get
        iISDelMode = oDBT.iISDelMode
    End Get
    Set(ByVal Value As Short)
        oDBT.iISDelMode = Value
    End Set
End Property
Public Property lUniqueID() As Integer Implements IMTAPDEL.lUniqueID
    Get
        lUniqueID = oDBT.lUniqueID
    End Get
    Set(ByVal Value As Integer)
        oDBT.lUniqueID = Value
    End Set
End Property


Public Function RecordLengthIsValid() As Boolean Implements IMTAPDEL.RecordLengthIsValid
    ' True only when oBtr.Length and oDBT.TBLLEN() match.
    RecordLengthIsValid = oBtr.Length = oDBT.TBLLEN()
End Function

Public Function GetLastError() As Integer Implements IMTAPDEL.GetLastError
    GetLastError = oBtr.GetLastError
End Function

Public Function Clone() As IMTAPDEL Implements IMTAPDEL.Clone

    Dim myClonedObject As New MTAPDEL
    ' The copy receives this holder's buffer, including every sAddr entry held in it. Its oBtr is
    ' new, and Open has not been called on it.
    myClonedObject.oDBT.myBuffer.InitArray(oDBT.myBuffer)
    Clone = myClonedObject

End Function

Public Function CRC() As Integer Implements IMTAPDEL.CRC
    CRC = oDBT.CRC()
End Function

Public ReadOnly Property TableName() As String Implements IMTAPDEL.TableName
    Get
        TableName = oBtr.TableName
    End Get
End Property

Public ReadOnly Property Count() As Integer Implements IMTAPDEL.Count
    Get
        Count = oBtr.Count
    End Get
End Property

Public ReadOnly Property Length() As Integer Implements IMTAPDEL.Length
    Get
        Length = oBtr.Length
    End Get
End Property

Public Function ReIndex() As Boolean Implements IMTAPDEL.ReIndex
    ReIndex = oBtr.ReIndex
End Function

Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAPDEL.Open
    ' Arguments and defaults go to oBtr unchanged.
    Open = oBtr.Open(DataPath, FileName, OpenMode, TrxID)
End Function

Public Function Close() As Boolean Implements IMTAPDEL.Close
    Close = oBtr.Close()
End Function

Public Sub SearchByKey0(ByVal sType As String, ByVal sDCode As String, ByVal sSuppCode As String) Implements IMTAPDEL.SearchByKey0
    ' The three strings are forwarded in this order: type, then D code, then supplier code.
    ' Swapping two of them passes different key values.
    oBtr.SearchByKey0(sType, sDCode, sSuppCode)
End Sub

Public Sub SearchByTypeDCodeSuppCode(ByVal sType As String, ByVal sDCode As String, ByVal sSuppCode As String) Implements IMTAPDEL.SearchByTypeDCodeSuppCode
    ' Alias for SearchByKey0, with the same argument order.
    oBtr.SearchByKey0(sType, sDCode, sSuppCode)
End Sub

Public Sub PopulateKey0() Implements IMTAPDEL.PopulateKey0
    oBtr.PopulateKey0()
End Sub

Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPDEL.FindLessOrEqual
    FindLessOrEqual = oBtr.FindLessOrEqual(LockType)
    ' The new CreateDBT result replaces oDBT whether or not a record was found.
    oDBT = oBtr.CreateDBT
End Function

Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPDEL.FindLessThan
    FindLessThan = oBtr.FindLessThan(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPDEL.FindLast
    FindLast = oBtr.FindLast(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPDEL.FindPrevious
    FindPrevious = oBtr.FindPrevious(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPDEL.FindExact
    FindExact = oBtr.FindExact(LockType)
    ' Same order as the other Find functions: result first, then the holder refresh.
    oDBT = oBtr.CreateDBT
End Function

Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPDEL.FindNext
    FindNext = oBtr.FindNext(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPDEL.FindFirst
    FindFirst = oBtr.FindFirst(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPDEL.FindNearest
    FindNearest = oBtr.FindNearest(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function Update() As Boolean Implements IMTAPDEL.Update
    ' Sends no record and leaves oDBT unchanged.
    Update = oBtr.Update()
End Function

Public Function Insert() As Boolean Implements IMTAPDEL.Insert
    ' Routes through InsertFromSimilarTable with this wrapper as the source.
    Insert = InsertFromSimilarTable(Me)
End Function

Public Function InsertFromSimilarTable(ByVal Table As MTAPDEL) As Boolean Implements IMTAPDEL.InsertFromSimilarTable
    ' Clones the source holder for oBtr.Find, discards Find's result and returns Insert's.
    oBtr.Find(Table.oDBT.Clone)
    InsertFromSimilarTable = oBtr.Insert
    ' The holder is refreshed even when the insert fails.
    oDBT = oBtr.CreateDBT
End Function

Public Function Zap() As Boolean Implements IMTAPDEL.Zap
    Zap = oBtr.Zap
End Function
End Class

''' <summary>
''' Record wrapper with a code and three Currency-marshalled totals. It has four keys: Key0 takes
''' sPLCode, and Keys 1 to 3 each take one of the Decimal totals.
''' </summary>
Public Class MTAPLTOP
    Implements IMTAPLTOP
Private oBtr As CRT_BTLTOP
''' <summary>
''' Friend for cross-instance access in Clone and InsertFromSimilarTable. Find and Insert replace
''' it.
''' </summary>
Friend oDBT As DBT_BTLTOP

Public Sub New()
    Try


        ' Builds oBtr, then its holder. Either failure is rethrown.
        oBtr = New CRT_BTLTOP
        oDBT = oBtr.CreateDBT()

    Catch ex As Exception
        Throw ex
    End Try
End Sub

'================================================================
Public Property sPLCode() As String Implements IMTAPLTOP.sPLCode
    Get
        sPLCode = oDBT.sPLCode
    End Get
    Set(ByVal Value As String)
        oDBT.sPLCode = Value
    End Set
End Property
''' <summary>
''' Currency marshalling means interop callers see a 64-bit integer scaled by 10,000. For example,
''' 250.5 crosses as 2505000.
''' </summary>
Public Property cOSBal() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPLTOP.cOSBal
    Get
        cOSBal = oDBT.cOSBal
    End Get
    Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
        oDBT.cOSBal = Value
    End Set
End Property
Public Property cYTDPurch() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPLTOP.cYTDPurch
    Get
        cYTDPurch = oDBT.cYTDPurch
    End Get
    Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
        oDBT.cYTDPurch = Value
    End Set
End Property
Public Property cLifetimePurch() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAPLTOP.cLifetimePurch
    Get
        cLifetimePurch = oDBT.cLifetimePurch
    End Get
    Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
        oDBT.cLifetimePurch = Value
    End Set
End Property
Public Property sUnused() As String Implements IMTAPLTOP.sUnused
    Get
        sUnused = oDBT.sUnused
    End Get
    Set(ByVal Value As String)
        oDBT.sUnused = Value
    End Set
End Property


Public Function RecordLengthIsValid() As Boolean Implements IMTAPLTOP.RecordLengthIsValid
    ' Compares oBtr.Length with oDBT.TBLLEN(). True only when they are equal.
    RecordLengthIsValid = oBtr.Length = oDBT.TBLLEN()
End Function

Public Function GetLastError() As Integer Implements IMTAPLTOP.GetLastError
    GetLastError = oBtr.GetLastError
End Function

Public Function Clone() As IMTAPLTOP Implements IMTAPLTOP.Clone

    Dim myClonedObject As New MTAPLTOP
    ' Only the buffer is taken from this instance. The copy's oBtr comes from its own constructor.
    myClonedObject.oDBT.myBuffer.InitArray(oDBT.myBuffer)
    Clone = myClonedObject

End Function

Public Function CRC() As Integer Implements IMTAPLTOP.CRC
    CRC = oDBT.CRC()
End Function

Public ReadOnly Property TableName() As String Implements IMTAPLTOP.TableName
    Get
        TableName = oBtr.TableName
    End Get
End Property

Public ReadOnly Property Count() As Integer Implements IMTAPLTOP.Count
    Get
        Count = oBtr.Count
    End Get
End Property

Public ReadOnly Property Length() As Integer Implements IMTAPLTOP.Length
    Get
        Length = oBtr.Length
    End Get
End Property

Public Function ReIndex() As Boolean Implements IMTAPLTOP.ReIndex
    ReIndex = oBtr.ReIndex
End Function

Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAPLTOP.Open
    ' All four values go to oBtr unchanged.
    Open = oBtr.Open(DataPath, FileName, OpenMode, TrxID)
End Function

Public Function Close() As Boolean Implements IMTAPLTOP.Close
    Close = oBtr.Close()
End Function

Public Sub SearchByKey0(ByVal sPLCode As String) Implements IMTAPLTOP.SearchByKey0
    oBtr.SearchByKey0(sPLCode)
End Sub

Public Sub SearchByPLCode(ByVal sPLCode As String) Implements IMTAPLTOP.SearchByPLCode
    ' Alias for SearchByKey0.
    oBtr.SearchByKey0(sPLCode)
End Sub

Public Sub PopulateKey0() Implements IMTAPLTOP.PopulateKey0
    oBtr.PopulateKey0()
End Sub

Public Sub SearchByKey1(ByVal cOSBal As Decimal) Implements IMTAPLTOP.SearchByKey1
    ' Unlike the cOSBal property, this Decimal parameter has no MarshalAs Currency attribute, so
    ' interop callers pass it with the default Decimal marshalling.
    oBtr.SearchByKey1(cOSBal)
End Sub

Public Sub SearchByOSBal(ByVal cOSBal As Decimal) Implements IMTAPLTOP.SearchByOSBal
    ' Alias for SearchByKey1.
    oBtr.SearchByKey1(cOSBal)
End Sub

Public Sub PopulateKey1() Implements IMTAPLTOP.PopulateKey1
    oBtr.PopulateKey1()
End Sub

Public Sub SearchByKey2(ByVal cYTDPurch As Decimal) Implements IMTAPLTOP.SearchByKey2
    oBtr.SearchByKey2(cYTDPurch)
End Sub

Public Sub SearchByYTDPurch(ByVal cYTDPurch As Decimal) Implements IMTAPLTOP.SearchByYTDPurch
    ' Alias for SearchByKey2. The Decimal parameter has no Currency attribute.
    oBtr.SearchByKey2(cYTDPurch)
End Sub

Public Sub PopulateKey2() Implements IMTAPLTOP.PopulateKey2
    oBtr.PopulateKey2()
End Sub

Public Sub SearchByKey3(ByVal cLifetimePurch As Decimal) Implements IMTAPLTOP.SearchByKey3
    oBtr.SearchByKey3(cLifetimePurch)
End Sub

Public Sub SearchByLifetimePurch(ByVal cLifetimePurch As Decimal) Implements IMTAPLTOP.SearchByLifetimePurch
    ' Alias for SearchByKey3. The Decimal parameter has no Currency attribute.
    oBtr.SearchByKey3(cLifetimePurch)
End Sub

Public Sub PopulateKey3() Implements IMTAPLTOP.PopulateKey3
    oBtr.PopulateKey3()
End Sub

Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPLTOP.FindLessOrEqual
    FindLessOrEqual = oBtr.FindLessOrEqual(LockType)
    ' oDBT is replaced on every call, whatever Boolean oBtr returned, so the totals must be read
    ' only after checking that result.
    oDBT = oBtr.CreateDBT
End Function

Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPLTOP.FindLessThan
    FindLessThan = oBtr.FindLessThan(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPLTOP.FindLast
    FindLast = oBtr.FindLast(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPLTOP.FindPrevious
    FindPrevious = oBtr.FindPrevious(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPLTOP.FindExact
    FindExact = oBtr.FindExact(LockType)
    ' Keeps oBtr's result, then refreshes oDBT, like every Find here.
    oDBT = oBtr.CreateDBT
End Function

Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPLTOP.FindNext
    FindNext = oBtr.FindNext(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPLTOP.FindFirst
    FindFirst = oBtr.FindFirst(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPLTOP.FindNearest
    FindNearest = oBtr.FindNearest(LockType)
    oDBT = oBtr.CreateDBT
End Function

Public Function Update() As Boolean Implements IMTAPLTOP.Update
    ' Passes no record to oBtr and leaves oDBT in place.
    Update = oBtr.Update()
End Function

Public Function Insert() As Boolean Implements IMTAPLTOP.Insert
    ' Uses this wrapper as the source for InsertFromSimilarTable.
    Insert = InsertFromSimilarTable(Me)
End Function

Public Function InsertFromSimilarTable(ByVal Table As MTAPLTOP) As Boolean Implements IMTAPLTOP.InsertFromSimilarTable
    ' The cloned source holder goes to oBtr.Find, whose result is dropped. Only Insert's result is
    ' returned.
    oBtr.Find(Table.oDBT.Clone)
    InsertFromSimilarTable = oBtr.Insert
    ' Replaces the holder after the insert whether it worked or not.
    oDBT = oBtr.CreateDBT
End Function

Public Function Zap() As Boolean Implements IMTAPLTOP.Zap
    ' Returns oBtr's Boolean and leaves oDBT as it was.
    Zap = oBtr.Zap
End Function
End Class
