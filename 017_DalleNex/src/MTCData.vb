''' <summary>
''' Wraps five record tables in classes that implement matching interfaces. Each class pairs a
''' private handler, which does the opening, key searches, positioning and writes, with a Friend
''' record object whose fields the public properties read and write. A typical call order is Open,
''' then a SearchBy or PopulateKey call to give the handler a key value, then a Find method. After
''' the Find, the class rebuilds its record object from the handler, so the properties show what the
''' handler produced. Property setters only change that record object, and Update and Insert are the
''' calls that hand work back to the handler. Clone copies just the data buffer into a fresh
''' instance, and all five classes repeat this shape with their own fields and keys.
''' </summary>
Public Class MTCDATA
    Implements IMTCDATA
    ''' <summary>
    ''' Owns table access for this instance. Open, Close, the key searches, every Find, Update,
    ''' Insert, Zap and ReIndex pass straight to it. It is also the only place new record objects
    ''' for _db come from: the constructor, every Find and InsertFromSimilarTable all get their
    ''' record object through CreateDBObject.
    ''' </summary>
    Private _Handler As MTCDATAHandler
    ''' <summary>
    ''' Current record object behind every property. It is Friend rather than Private so that Clone
    ''' and InsertFromSimilarTable, running on one instance, can reach another instance's record. It
    ''' is reassigned after every Find and after every insert, so an outside reference to an earlier
    ''' _db will not follow those changes.
    ''' </summary>
    Friend _db As DB_MTCDATA

    ''' <summary>
    ''' Creates the handler first because the record object is obtained from it. Reversing the two
    ''' assignments would call CreateDBObject on a handler that is still Nothing.
    ''' </summary>
    Public Sub New()
        Try
            _Handler = New MTCDATAHandler
            _db = _Handler.CreateDBObject
        Catch ex As Exception
            ' A failure while creating the handler or the record object is passed on to the
            ' caller. As a result, no instance is returned with _db left unset.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Key 0 field: SearchByKey0 and SearchByUniqueID take a value of this type. Like every
    ''' property in these classes, get and set go straight to _db with no checking or conversion
    ''' here, so any length or range rules belong to the record object.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTCDATA.lUniqueID
        Get
            lUniqueID = _db.lUniqueID
        End Get
        Set(value As Integer)
            _db.lUniqueID = value
        End Set
    End Property
    ''' <summary>
    ''' Has the same name and type as MTCSTAT.lStatusID, which is that table's key 0 field. Nothing
    ''' in this class reads or checks the value against that table.
    ''' </summary>
    Public Property lStatusID() As Integer Implements IMTCDATA.lStatusID
        Get
            lStatusID = _db.lStatusID
        End Get
        Set(value As Integer)
            _db.lStatusID = value
        End Set
    End Property
    ''' <summary>
    ''' Key 1 field; the value passed to SearchByKey1 or SearchByClientName is compared against this
    ''' field by the handler's key 1 search.
    ''' </summary>
    Public Property sClientName() As String Implements IMTCDATA.sClientName
        Get
            sClientName = _db.sClientName
        End Get
        Set(value As String)
            _db.sClientName = value
        End Set
    End Property
    ''' <summary>
    ''' First part of the two-part key 2. SearchByKey2 takes it before dFinYearEnd, and callers must
    ''' keep that argument order.
    ''' </summary>
    Public Property sDataGUID() As String Implements IMTCDATA.sDataGUID
        Get
            sDataGUID = _db.sDataGUID
        End Get
        Set(value As String)
            _db.sDataGUID = value
        End Set
    End Property
    Public Property sWholeAddress() As String Implements IMTCDATA.sWholeAddress
        Get
            sWholeAddress = _db.sWholeAddress
        End Get
        Set(value As String)
            _db.sWholeAddress = value
        End Set
    End Property
    Public Property stel() As String Implements IMTCDATA.stel
        Get
            stel = _db.stel
        End Get
        Set(value As String)
            _db.stel = value
        End Set
    End Property
    Public Property sClientVATCntry() As String Implements IMTCDATA.sClientVATCntry
        Get
            sClientVATCntry = _db.sClientVATCntry
        End Get
        Set(value As String)
            _db.sClientVATCntry = value
        End Set
    End Property
    Public Property sClientVATNo() As String Implements IMTCDATA.sClientVATNo
        Get
            sClientVATNo = _db.sClientVATNo
        End Get
        Set(value As String)
            _db.sClientVATNo = value
        End Set
    End Property
    ''' <summary>
    ''' Second part of key 2. It is held as Integer, while dtLastUpdatedOn below is a Double, and
    ''' the getter and setter pass the value through without conversion.
    ''' </summary>
    Public Property dFinYearEnd() As Integer Implements IMTCDATA.dFinYearEnd
        Get
            dFinYearEnd = _db.dFinYearEnd
        End Get
        Set(value As Integer)
            _db.dFinYearEnd = value
        End Set
    End Property
    Public Property lAccountantSerial() As Integer Implements IMTCDATA.lAccountantSerial
        Get
            lAccountantSerial = _db.lAccountantSerial
        End Get
        Set(value As Integer)
            _db.lAccountantSerial = value
        End Set
    End Property
    Public Property sSourceFolder() As String Implements IMTCDATA.sSourceFolder
        Get
            sSourceFolder = _db.sSourceFolder
        End Get
        Set(value As String)
            _db.sSourceFolder = value
        End Set
    End Property
    Public Property lDataFolderSuffix() As Integer Implements IMTCDATA.lDataFolderSuffix
        Get
            lDataFolderSuffix = _db.lDataFolderSuffix
        End Get
        Set(value As Integer)
            _db.lDataFolderSuffix = value
        End Set
    End Property
    Public Property dLastBackUpDate() As Integer Implements IMTCDATA.dLastBackUpDate
        Get
            dLastBackUpDate = _db.dLastBackUpDate
        End Get
        Set(value As Integer)
            _db.dLastBackUpDate = value
        End Set
    End Property
    Public Property lCurrentOwnerId() As Integer Implements IMTCDATA.lCurrentOwnerId
        Get
            lCurrentOwnerId = _db.lCurrentOwnerId
        End Get
        Set(value As Integer)
            _db.lCurrentOwnerId = value
        End Set
    End Property
    Public Property lLastUpdatedByID() As Integer Implements IMTCDATA.lLastUpdatedByID
        Get
            lLastUpdatedByID = _db.lLastUpdatedByID
        End Get
        Set(value As Integer)
            _db.lLastUpdatedByID = value
        End Set
    End Property
    ''' <summary>
    ''' Declared Double, while the d-prefixed members of this class are Integer. Copying between
    ''' them relies on Visual Basic's implicit numeric conversion, so keep the declared types in
    ''' mind when moving values across.
    ''' </summary>
    Public Property dtLastUpdatedOn() As Double Implements IMTCDATA.dtLastUpdatedOn
        Get
            dtLastUpdatedOn = _db.dtLastUpdatedOn
        End Get
        Set(value As Double)
            _db.dtLastUpdatedOn = value
        End Set
    End Property
    Public Property lProdVariantID() As Integer Implements IMTCDATA.lProdVariantID
        Get
            lProdVariantID = _db.lProdVariantID
        End Get
        Set(value As Integer)
            _db.lProdVariantID = value
        End Set
    End Property
    ''' <summary>
    ''' iDataVerMajor and iDataVerMinor are both Short. Assigning a wider value outside -32768 to
    ''' 32767 raises an overflow at the conversion, before this setter runs.
    ''' </summary>
    Public Property iDataVerMajor() As Short Implements IMTCDATA.iDataVerMajor
        Get
            iDataVerMajor = _db.iDataVerMajor
        End Get
        Set(value As Short)
            _db.iDataVerMajor = value
        End Set
    End Property
    Public Property iDataVerMinor() As Short Implements IMTCDATA.iDataVerMinor
        Get
            iDataVerMinor = _db.iDataVerMinor
        End Get
        Set(value As Short)
            _db.iDataVerMinor = value
        End Set
    End Property
    Public Property lDataSerial() As Integer Implements IMTCDATA.lDataSerial
        Get
            lDataSerial = _db.lDataSerial
        End Get
        Set(value As Integer)
            _db.lDataSerial = value
        End Set
    End Property
    ''' <summary>
    ''' This flag-like field, like sLegacyConverted and sClientInactive, is held as a String. The
    ''' allowed contents are neither checked nor normalised here.
    ''' </summary>
    Public Property sDataHasPassword() As String Implements IMTCDATA.sDataHasPassword
        Get
            sDataHasPassword = _db.sDataHasPassword
        End Get
        Set(value As String)
            _db.sDataHasPassword = value
        End Set
    End Property
    Public Property sLegacyConverted() As String Implements IMTCDATA.sLegacyConverted
        Get
            sLegacyConverted = _db.sLegacyConverted
        End Get
        Set(value As String)
            _db.sLegacyConverted = value
        End Set
    End Property
    Public Property sClientInactive() As String Implements IMTCDATA.sClientInactive
        Get
            sClientInactive = _db.sClientInactive
        End Get
        Set(value As String)
            _db.sClientInactive = value
        End Set
    End Property
    Public Property sDataClientPassword() As String Implements IMTCDATA.sDataClientPassword
        Get
            sDataClientPassword = _db.sDataClientPassword
        End Get
        Set(value As String)
            _db.sDataClientPassword = value
        End Set
    End Property
    Public Property dDateReceived() As Integer Implements IMTCDATA.dDateReceived
        Get
            dDateReceived = _db.dDateReceived
        End Get
        Set(value As Integer)
            _db.dDateReceived = value
        End Set
    End Property
    ''' <summary>
    ''' Stored in a field of its own, separate from sPacioliClientRefNo below. Setting one leaves
    ''' the other unchanged.
    ''' </summary>
    Public Property sPacioliClientRefNoX() As String Implements IMTCDATA.sPacioliClientRefNoX
        Get
            sPacioliClientRefNoX = _db.sPacioliClientRefNoX
        End Get
        Set(value As String)
            _db.sPacioliClientRefNoX = value
        End Set
    End Property
    Public Property sBriefDatasetDesc() As String Implements IMTCDATA.sBriefDatasetDesc
        Get
            sBriefDatasetDesc = _db.sBriefDatasetDesc
        End Get
        Set(value As String)
            _db.sBriefDatasetDesc = value
        End Set
    End Property
    Public Property sPacioliClientRefNo() As String Implements IMTCDATA.sPacioliClientRefNo
        Get
            sPacioliClientRefNo = _db.sPacioliClientRefNo
        End Get
        Set(value As String)
            _db.sPacioliClientRefNo = value
        End Set
    End Property
    ''' <summary>
    ''' Compares the record length the handler reports with the length the record object computes
    ''' for its own field layout. The result is true only when the two are exactly equal, so check
    ''' it after Open before relying on field values read after a Find.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTCDATA.RecordLengthIsValid
        RecordLengthIsValid = (_Handler.Length = _db.CalcRecLen)
    End Function
    ''' <summary>
    ''' Open, Close, every Find, Update, Insert and Zap report only a Boolean. This returns the
    ''' handler's error code so that a false result can be examined further.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTCDATA.GetLastError
        GetLastError = _Handler.GetLastError
    End Function
    ''' <summary>
    ''' Builds a separate instance through the constructor, which gives it its own handler and
    ''' record object. It then copies this record's data buffer into the new record, so only field
    ''' values carry over. This method does not open the clone's handler.
    ''' </summary>
    Public Function Clone() As IMTCDATA Implements IMTCDATA.Clone
        Dim Object1 As MTCDATA = New MTCDATA
        Object1._db._buf.CopyDataBuffer(_db._buf)
        Clone = Object1
    End Function
    ''' <summary>
    ''' Computed by the current _db. After a Find it therefore covers the record object rebuilt by
    ''' that call, not values set through properties beforehand.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTCDATA.CRC
        CRC = _db.CalcClientCRC
    End Function
    ''' <summary>
    ''' TableName, Count and Length are read from the handler on every access. None of them is
    ''' cached in this class.
    ''' </summary>
    Public ReadOnly Property TableName As String Implements IMTCDATA.TableName
        Get
            TableName = _Handler.TableName
        End Get
    End Property
    Public ReadOnly Property Count As Integer Implements IMTCDATA.Count
        Get
            Count = _Handler.Count
        End Get
    End Property
    Public ReadOnly Property Length As Integer Implements IMTCDATA.Length
        Get
            Length = _Handler.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTCDATA.ReIndex
        ReIndex = _Handler.ReIndex
    End Function
    ''' <summary>
    ''' Passes every argument to the handler unchanged, including the defaults btrOpen.Normal and
    ''' eTrxIDs.eTrxNone. The Boolean returned is the handler's own result, and GetLastError gives
    ''' its code when that result is false.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional TrxID As DalleNex.eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTCDATA.Open
        Return _Handler.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTCDATA.Close
        Return _Handler.Close()
    End Function
    ''' <summary>
    ''' Hands the key 0 value to the handler. The Find methods take only a lock type, so the key
    ''' they work from reaches the handler through calls such as this one or PopulateKey0.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTCDATA.SearchByKey0
        _Handler.SearchByKey0(lUniqueID)
    End Sub
    ''' <summary>
    ''' Does exactly what SearchByKey0 does: both interface members send the value to the same
    ''' handler method.
    ''' </summary>
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTCDATA.SearchByUniqueID
        _Handler.SearchByKey0(lUniqueID)
    End Sub
    ''' <summary>
    ''' Takes no argument, so the key 0 value is built on the handler's side rather than from a
    ''' parameter.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTCDATA.PopulateKey0
        _Handler.PopulateKey0()
    End Sub
    ''' <summary>
    ''' Key 1 search by client name. SearchByClientName below is an alias that calls the same
    ''' handler method.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sClientName As String) Implements IMTCDATA.SearchByKey1
        _Handler.SearchByKey1(sClientName)
    End Sub
    Public Sub SearchByClientName(ByVal sClientName As String) Implements IMTCDATA.SearchByClientName
        _Handler.SearchByKey1(sClientName)
    End Sub
    Public Sub PopulateKey1() Implements IMTCDATA.PopulateKey1
        _Handler.PopulateKey1()
    End Sub
    ''' <summary>
    ''' Two-part search that passes the GUID first and the year-end value second, in the same order
    ''' as the parameter list.
    ''' </summary>
    Public Sub SearchByKey2(ByVal sDataGUID As String, ByVal dFinYearEnd As Integer) Implements IMTCDATA.SearchByKey2
        _Handler.SearchByKey2(sDataGUID, dFinYearEnd)
    End Sub
    Public Sub SearchByDataGUIDFinYearEnd(ByVal sDataGUID As String, ByVal dFinYearEnd As Integer) Implements IMTCDATA.SearchByDataGUIDFinYearEnd
        _Handler.SearchByKey2(sDataGUID, dFinYearEnd)
    End Sub
    Public Sub PopulateKey2() Implements IMTCDATA.PopulateKey2
        _Handler.PopulateKey2()
    End Sub
    ''' <summary>
    ''' Each Find method takes the same two steps. First the handler positions and the Boolean
    ''' result is stored. Then _db is replaced by a new record object from the handler, even when
    ''' the result is false. For example, after setting sClientName and calling a FindExact that
    ''' fails, sClientName reads from the new record object, not the value just set.
    ''' </summary>
    Public Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCDATA.FindLessOrEqual
        FindLessOrEqual = _Handler.FindLessOrEqual(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCDATA.FindLessThan
        FindLessThan = _Handler.FindLessThan(LockType)
        _db = _Handler.CreateDBObject
    End Function
    ''' <summary>
    ''' LockType defaults to btrLock.None and is passed on untouched. The result is captured before
    ''' _db is rebuilt, so it reflects only the handler's call.
    ''' </summary>
    Public Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCDATA.FindLast
        FindLast = _Handler.FindLast(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCDATA.FindPrevious
        FindPrevious = _Handler.FindPrevious(LockType)
        _db = _Handler.CreateDBObject
    End Function
    ''' <summary>
    ''' No key is passed here, so an exact search depends on a SearchBy or PopulateKey call made
    ''' beforehand on this instance.
    ''' </summary>
    Public Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCDATA.FindExact
        FindExact = _Handler.FindExact(LockType)
        _db = _Handler.CreateDBObject
    End Function
    ''' <summary>
    ''' Walking records means calling FindNext repeatedly after an earlier positioning call. Each
    ''' step replaces _db, so copy any values you need from one record before the next call.
    ''' </summary>
    Public Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCDATA.FindNext
        FindNext = _Handler.FindNext(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCDATA.FindFirst
        FindFirst = _Handler.FindFirst(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCDATA.FindNearest
        FindNearest = _Handler.FindNearest(LockType)
        _db = _Handler.CreateDBObject
    End Function
    ''' <summary>
    ''' Unlike the Find methods and InsertFromSimilarTable, Update does not rebuild _db afterwards.
    ''' The properties therefore keep whatever _db held before the call.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTCDATA.Update
        Update = _Handler.Update
    End Function
    ''' <summary>
    ''' Inserts this instance's own record by passing itself as the source, so both insert paths
    ''' share one body.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTCDATA.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' Clones the source instance's record and gives the clone to the handler's CreateDBObject
    ''' overload. The handler then inserts, and _db is rebuilt with the parameterless overload
    ''' whatever the insert returned. Table may be another MTCDATA with its own handler; only its
    ''' record values are used, and the insert goes through this instance's handler.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTCDATA) As Boolean Implements IMTCDATA.InsertFromSimilarTable
        _Handler.CreateDBObject(Table._db.Clone)
        InsertFromSimilarTable = _Handler.Insert
        _db = _Handler.CreateDBObject
    End Function
    ''' <summary>
    ''' Goes straight to the handler, with no confirmation or extra check in this class.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTCDATA.Zap
        Zap = _Handler.Zap
    End Function
End Class

''' <summary>
''' Same wrapper shape as MTCDATA for a table with two keys that both end in dtEventDateTime: key 0
''' pairs it with sGUID, and key 1 pairs it with sUserName.
''' </summary>
Public Class MTCSLOG
    Implements IMTCSLOG
    ''' <summary>
    ''' Handler for this table; every table operation in the class delegates to it, and it supplies
    ''' each new record object.
    ''' </summary>
    Private _Handler As MTCSLOGHandler
    ''' <summary>
    ''' Record object read and written by the properties, and replaced after every Find and every
    ''' insert.
    ''' </summary>
    Friend _db As DB_MTCSLOG

    ''' <summary>
    ''' The handler must exist before its record object can be requested, as in the other
    ''' constructors here.
    ''' </summary>
    Public Sub New()
        Try
            _Handler = New MTCSLOGHandler
            _db = _Handler.CreateDBObject
        Catch ex As Exception
            ' A construction failure reaches the caller instead of leaving an instance with no
            ' record object.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' First part of key 0. It is a String, so the search value is matched as text by the handler
    ''' rather than converted here.
    ''' </summary>
    Public Property sGUID() As String Implements IMTCSLOG.sGUID
        Get
            sGUID = _db.sGUID
        End Get
        Set(value As String)
            _db.sGUID = value
        End Set
    End Property
    ''' <summary>
    ''' Second part of both keys, held as Double. SearchByKey0 and SearchByKey1 each take it as
    ''' their second argument.
    ''' </summary>
    Public Property dtEventDateTime() As Double Implements IMTCSLOG.dtEventDateTime
        Get
            dtEventDateTime = _db.dtEventDateTime
        End Get
        Set(value As Double)
            _db.dtEventDateTime = value
        End Set
    End Property
    ''' <summary>
    ''' iEvent and iResult are Short values stored as given. Their meanings are not defined in this
    ''' class.
    ''' </summary>
    Public Property iEvent() As Short Implements IMTCSLOG.iEvent
        Get
            iEvent = _db.iEvent
        End Get
        Set(value As Short)
            _db.iEvent = value
        End Set
    End Property
    Public Property iResult() As Short Implements IMTCSLOG.iResult
        Get
            iResult = _db.iResult
        End Get
        Set(value As Short)
            _db.iResult = value
        End Set
    End Property
    Public Property sWorkstationID() As String Implements IMTCSLOG.sWorkstationID
        Get
            sWorkstationID = _db.sWorkstationID
        End Get
        Set(value As String)
            _db.sWorkstationID = value
        End Set
    End Property
    ''' <summary>
    ''' First part of key 1. The same property name, sUserName, also appears as key 1 of MTCUPF.
    ''' </summary>
    Public Property sUserName() As String Implements IMTCSLOG.sUserName
        Get
            sUserName = _db.sUserName
        End Get
        Set(value As String)
            _db.sUserName = value
        End Set
    End Property
    Public Property sCoName() As String Implements IMTCSLOG.sCoName
        Get
            sCoName = _db.sCoName
        End Get
        Set(value As String)
            _db.sCoName = value
        End Set
    End Property
    ''' <summary>
    ''' Text result kept in its own field alongside the Short iResult. Neither field is derived from
    ''' the other here.
    ''' </summary>
    Public Property sResult() As String Implements IMTCSLOG.sResult
        Get
            sResult = _db.sResult
        End Get
        Set(value As String)
            _db.sResult = value
        End Set
    End Property
    ''' <summary>
    ''' Same length comparison as MTCDATA.RecordLengthIsValid, made against this table's layout and
    ''' this handler's reported length.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTCSLOG.RecordLengthIsValid
        RecordLengthIsValid = (_Handler.Length = _db.CalcRecLen)
    End Function
    Public Function GetLastError() As Integer Implements IMTCSLOG.GetLastError
        GetLastError = _Handler.GetLastError
    End Function
    ''' <summary>
    ''' Copies only the data buffer into a new MTCSLOG. The handler of the new instance is created
    ''' fresh and is not opened here.
    ''' </summary>
    Public Function Clone() As IMTCSLOG Implements IMTCSLOG.Clone
        Dim Object1 As MTCSLOG = New MTCSLOG
        Object1._db._buf.CopyDataBuffer(_db._buf)
        Clone = Object1
    End Function
    Public Function CRC() As Integer Implements IMTCSLOG.CRC
        CRC = _db.CalcClientCRC
    End Function
    Public ReadOnly Property TableName As String Implements IMTCSLOG.TableName
        Get
            TableName = _Handler.TableName
        End Get
    End Property
    Public ReadOnly Property Count As Integer Implements IMTCSLOG.Count
        Get
            Count = _Handler.Count
        End Get
    End Property
    Public ReadOnly Property Length As Integer Implements IMTCSLOG.Length
        Get
            Length = _Handler.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTCSLOG.ReIndex
        ReIndex = _Handler.ReIndex
    End Function
    ''' <summary>
    ''' Arguments, including the defaults for open mode and transaction ID, are handed to the
    ''' handler unchanged.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional TrxID As DalleNex.eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTCSLOG.Open
        Return _Handler.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTCSLOG.Close
        Return _Handler.Close()
    End Function
    ''' <summary>
    ''' Key 0 needs both the GUID and the event time, given in that order.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sGUID As String, ByVal dtEventDateTime As Double) Implements IMTCSLOG.SearchByKey0
        _Handler.SearchByKey0(sGUID, dtEventDateTime)
    End Sub
    ''' <summary>
    ''' Alias of SearchByKey0 under the interface's name for it. It calls the same handler method
    ''' with the same argument order.
    ''' </summary>
    Public Sub SearchByGUIDtEventDateTime(ByVal sGUID As String, ByVal dtEventDateTime As Double) Implements IMTCSLOG.SearchByGUIDtEventDateTime
        _Handler.SearchByKey0(sGUID, dtEventDateTime)
    End Sub
    Public Sub PopulateKey0() Implements IMTCSLOG.PopulateKey0
        _Handler.PopulateKey0()
    End Sub
    ''' <summary>
    ''' Key 1 pairs the user name with the event time, user name first.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sUserName As String, ByVal dtEventDateTime As Double) Implements IMTCSLOG.SearchByKey1
        _Handler.SearchByKey1(sUserName, dtEventDateTime)
    End Sub
    Public Sub SearchByUserNametEventDateTime(ByVal sUserName As String, ByVal dtEventDateTime As Double) Implements IMTCSLOG.SearchByUserNametEventDateTime
        _Handler.SearchByKey1(sUserName, dtEventDateTime)
    End Sub
    Public Sub PopulateKey1() Implements IMTCSLOG.PopulateKey1
        _Handler.PopulateKey1()
    End Sub
    ''' <summary>
    ''' The result is stored first, and then _db is rebuilt regardless of whether the handler
    ''' succeeded.
    ''' </summary>
    Public Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCSLOG.FindLessOrEqual
        FindLessOrEqual = _Handler.FindLessOrEqual(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCSLOG.FindLessThan
        FindLessThan = _Handler.FindLessThan(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCSLOG.FindLast
        FindLast = _Handler.FindLast(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCSLOG.FindPrevious
        FindPrevious = _Handler.FindPrevious(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCSLOG.FindExact
        FindExact = _Handler.FindExact(LockType)
        _db = _Handler.CreateDBObject
    End Function
    ''' <summary>
    ''' A scan of log entries calls this repeatedly. Each call replaces _db, so read what you need
    ''' from one entry before the next call.
    ''' </summary>
    Public Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCSLOG.FindNext
        FindNext = _Handler.FindNext(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCSLOG.FindFirst
        FindFirst = _Handler.FindFirst(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCSLOG.FindNearest
        FindNearest = _Handler.FindNearest(LockType)
        _db = _Handler.CreateDBObject
    End Function
    ''' <summary>
    ''' Leaves _db as it was; no rebuild follows the handler call.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTCSLOG.Update
        Update = _Handler.Update
    End Function
    Public Function Insert() As Boolean Implements IMTCSLOG.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' The source record's clone goes to the handler, the handler inserts, and then _db is rebuilt
    ''' whatever the insert returned. For example, Insert on this instance passes Me as the source,
    ''' so the record inserted is this instance's own current values.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTCSLOG) As Boolean Implements IMTCSLOG.InsertFromSimilarTable
        _Handler.CreateDBObject(Table._db.Clone)
        InsertFromSimilarTable = _Handler.Insert
        _db = _Handler.CreateDBObject
    End Function
    ''' <summary>
    ''' Handed straight to the handler without any guard in this class.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTCSLOG.Zap
        Zap = _Handler.Zap
    End Function
End Class

''' <summary>
''' Wrapper for a table keyed by lStatusID (key 0) and sStatus (key 1). sDescription is its only
''' other field.
''' </summary>
Public Class MTCSTAT
    Implements IMTCSTAT
    ''' <summary>
    ''' Handler that performs all table work for this class and produces its record objects.
    ''' </summary>
    Private _Handler As MTCSTATHandler
    Friend _db As DB_MTCSTAT

    ''' <summary>
    ''' Same construction order as the other classes: handler first, then the record object obtained
    ''' from it.
    ''' </summary>
    Public Sub New()
        Try
            _Handler = New MTCSTATHandler
            _db = _Handler.CreateDBObject
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Key 0 field. MTCDATA.lStatusID holds a value of the same type.
    ''' </summary>
    Public Property lStatusID() As Integer Implements IMTCSTAT.lStatusID
        Get
            lStatusID = _db.lStatusID
        End Get
        Set(value As Integer)
            _db.lStatusID = value
        End Set
    End Property
    ''' <summary>
    ''' Key 1 field, searched through SearchByKey1 or SearchByStatus.
    ''' </summary>
    Public Property sStatus() As String Implements IMTCSTAT.sStatus
        Get
            sStatus = _db.sStatus
        End Get
        Set(value As String)
            _db.sStatus = value
        End Set
    End Property
    Public Property sDescription() As String Implements IMTCSTAT.sDescription
        Get
            sDescription = _db.sDescription
        End Get
        Set(value As String)
            _db.sDescription = value
        End Set
    End Property
    ''' <summary>
    ''' True only when the handler's length equals the record object's computed length for this
    ''' table.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTCSTAT.RecordLengthIsValid
        RecordLengthIsValid = (_Handler.Length = _db.CalcRecLen)
    End Function
    Public Function GetLastError() As Integer Implements IMTCSTAT.GetLastError
        GetLastError = _Handler.GetLastError
    End Function
    ''' <summary>
    ''' The new MTCSTAT gets its own handler and record object, and only the data buffer is copied
    ''' across.
    ''' </summary>
    Public Function Clone() As IMTCSTAT Implements IMTCSTAT.Clone
        Dim Object1 As MTCSTAT = New MTCSTAT
        Object1._db._buf.CopyDataBuffer(_db._buf)
        Clone = Object1
    End Function
    Public Function CRC() As Integer Implements IMTCSTAT.CRC
        CRC = _db.CalcClientCRC
    End Function
    Public ReadOnly Property TableName As String Implements IMTCSTAT.TableName
        Get
            TableName = _Handler.TableName
        End Get
    End Property
    Public ReadOnly Property Count As Integer Implements IMTCSTAT.Count
        Get
            Count = _Handler.Count
        End Get
    End Property
    Public ReadOnly Property Length As Integer Implements IMTCSTAT.Length
        Get
            Length = _Handler.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTCSTAT.ReIndex
        ReIndex = _Handler.ReIndex
    End Function
    Public Function Open(ByVal DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional TrxID As DalleNex.eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTCSTAT.Open
        Return _Handler.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTCSTAT.Close
        Return _Handler.Close()
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchByStatusID both send the value to the handler's key 0 search.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lStatusID As Integer) Implements IMTCSTAT.SearchByKey0
        _Handler.SearchByKey0(lStatusID)
    End Sub
    Public Sub SearchByStatusID(ByVal lStatusID As Integer) Implements IMTCSTAT.SearchByStatusID
        _Handler.SearchByKey0(lStatusID)
    End Sub
    Public Sub PopulateKey0() Implements IMTCSTAT.PopulateKey0
        _Handler.PopulateKey0()
    End Sub
    ''' <summary>
    ''' Key 1 search by status text; SearchByStatus below is its alias.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sStatus As String) Implements IMTCSTAT.SearchByKey1
        _Handler.SearchByKey1(sStatus)
    End Sub
    Public Sub SearchByStatus(ByVal sStatus As String) Implements IMTCSTAT.SearchByStatus
        _Handler.SearchByKey1(sStatus)
    End Sub
    Public Sub PopulateKey1() Implements IMTCSTAT.PopulateKey1
        _Handler.PopulateKey1()
    End Sub
    ''' <summary>
    ''' The result is stored, then _db is rebuilt, even when no record was found.
    ''' </summary>
    Public Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCSTAT.FindLessOrEqual
        FindLessOrEqual = _Handler.FindLessOrEqual(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCSTAT.FindLessThan
        FindLessThan = _Handler.FindLessThan(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCSTAT.FindLast
        FindLast = _Handler.FindLast(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCSTAT.FindPrevious
        FindPrevious = _Handler.FindPrevious(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCSTAT.FindExact
        FindExact = _Handler.FindExact(LockType)
        _db = _Handler.CreateDBObject
    End Function
    ''' <summary>
    ''' Each step replaces _db, so values read from the previous status record are not kept on this
    ''' instance.
    ''' </summary>
    Public Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCSTAT.FindNext
        FindNext = _Handler.FindNext(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCSTAT.FindFirst
        FindFirst = _Handler.FindFirst(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCSTAT.FindNearest
        FindNearest = _Handler.FindNearest(LockType)
        _db = _Handler.CreateDBObject
    End Function
    ''' <summary>
    ''' No rebuild of _db follows, unlike the Find methods.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTCSTAT.Update
        Update = _Handler.Update
    End Function
    Public Function Insert() As Boolean Implements IMTCSTAT.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' Clone of the source record, insert through this handler, then an unconditional _db rebuild.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTCSTAT) As Boolean Implements IMTCSTAT.InsertFromSimilarTable
        _Handler.CreateDBObject(Table._db.Clone)
        InsertFromSimilarTable = _Handler.Insert
        _db = _Handler.CreateDBObject
    End Function
    Public Function Zap() As Boolean Implements IMTCSTAT.Zap
        Zap = _Handler.Zap
    End Function
End Class

''' <summary>
''' Wrapper for a table with three keys: lUserId alone as key 0, sClientDataGUID alone as key 1, and
''' both together, user first, as key 2.
''' </summary>
Public Class MTCUACC
    Implements IMTCUACC
    ''' <summary>
    ''' Handler that owns this table's file access and produces the record objects.
    ''' </summary>
    Private _Handler As MTCUACCHandler
    ''' <summary>
    ''' Record object the three properties read and write, replaced after each Find and each insert.
    ''' </summary>
    Friend _db As DB_MTCUACC

    Public Sub New()
        Try
            _Handler = New MTCUACCHandler
            _db = _Handler.CreateDBObject
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Key 0 field and first part of key 2. MTCUPF.lUserId has the same name and type.
    ''' </summary>
    Public Property lUserId() As Integer Implements IMTCUACC.lUserId
        Get
            lUserId = _db.lUserId
        End Get
        Set(value As Integer)
            _db.lUserId = value
        End Set
    End Property
    ''' <summary>
    ''' Key 1 field and second part of key 2.
    ''' </summary>
    Public Property sClientDataGUID() As String Implements IMTCUACC.sClientDataGUID
        Get
            sClientDataGUID = _db.sClientDataGUID
        End Get
        Set(value As String)
            _db.sClientDataGUID = value
        End Set
    End Property
    ''' <summary>
    ''' The access right is held as a String, and its accepted values are not checked in this class.
    ''' </summary>
    Public Property sAccessRight() As String Implements IMTCUACC.sAccessRight
        Get
            sAccessRight = _db.sAccessRight
        End Get
        Set(value As String)
            _db.sAccessRight = value
        End Set
    End Property
    ''' <summary>
    ''' Compares the handler's length with the record object's computed length for this table.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTCUACC.RecordLengthIsValid
        RecordLengthIsValid = (_Handler.Length = _db.CalcRecLen)
    End Function
    Public Function GetLastError() As Integer Implements IMTCUACC.GetLastError
        GetLastError = _Handler.GetLastError
    End Function
    ''' <summary>
    ''' Only field values carry over to the new instance, whose handler is separate and not opened
    ''' here.
    ''' </summary>
    Public Function Clone() As IMTCUACC Implements IMTCUACC.Clone
        Dim Object1 As MTCUACC = New MTCUACC
        Object1._db._buf.CopyDataBuffer(_db._buf)
        Clone = Object1
    End Function
    Public Function CRC() As Integer Implements IMTCUACC.CRC
        CRC = _db.CalcClientCRC
    End Function
    Public ReadOnly Property TableName As String Implements IMTCUACC.TableName
        Get
            TableName = _Handler.TableName
        End Get
    End Property
    Public ReadOnly Property Count As Integer Implements IMTCUACC.Count
        Get
            Count = _Handler.Count
        End Get
    End Property
    Public ReadOnly Property Length As Integer Implements IMTCUACC.Length
        Get
            Length = _Handler.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTCUACC.ReIndex
        ReIndex = _Handler.ReIndex
    End Function
    Public Function Open(ByVal DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional TrxID As DalleNex.eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTCUACC.Open
        Return _Handler.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTCUACC.Close
        Return _Handler.Close()
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchByUserId both hand the user ID to the handler's key 0 search.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUserId As Integer) Implements IMTCUACC.SearchByKey0
        _Handler.SearchByKey0(lUserId)
    End Sub
    Public Sub SearchByUserId(ByVal lUserId As Integer) Implements IMTCUACC.SearchByUserId
        _Handler.SearchByKey0(lUserId)
    End Sub
    Public Sub PopulateKey0() Implements IMTCUACC.PopulateKey0
        _Handler.PopulateKey0()
    End Sub
    ''' <summary>
    ''' Key 1 search on the client data GUID alone, for records with any user ID.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sClientDataGUID As String) Implements IMTCUACC.SearchByKey1
        _Handler.SearchByKey1(sClientDataGUID)
    End Sub
    Public Sub SearchByClientDataGUID(ByVal sClientDataGUID As String) Implements IMTCUACC.SearchByClientDataGUID
        _Handler.SearchByKey1(sClientDataGUID)
    End Sub
    Public Sub PopulateKey1() Implements IMTCUACC.PopulateKey1
        _Handler.PopulateKey1()
    End Sub
    ''' <summary>
    ''' Key 2 takes the user ID first and the GUID second, matching the order of the parameters.
    ''' </summary>
    Public Sub SearchByKey2(ByVal lUserId As Integer, ByVal sClientDataGUID As String) Implements IMTCUACC.SearchByKey2
        _Handler.SearchByKey2(lUserId, sClientDataGUID)
    End Sub
    ''' <summary>
    ''' Alias of SearchByKey2 with the same argument order.
    ''' </summary>
    Public Sub SearchByUserIdClientDataGUID(ByVal lUserId As Integer, ByVal sClientDataGUID As String) Implements IMTCUACC.SearchByUserIdClientDataGUID
        _Handler.SearchByKey2(lUserId, sClientDataGUID)
    End Sub
    Public Sub PopulateKey2() Implements IMTCUACC.PopulateKey2
        _Handler.PopulateKey2()
    End Sub
    ''' <summary>
    ''' The result is stored and then _db is rebuilt, as in every Find method here.
    ''' </summary>
    Public Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCUACC.FindLessOrEqual
        FindLessOrEqual = _Handler.FindLessOrEqual(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCUACC.FindLessThan
        FindLessThan = _Handler.FindLessThan(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCUACC.FindLast
        FindLast = _Handler.FindLast(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCUACC.FindPrevious
        FindPrevious = _Handler.FindPrevious(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCUACC.FindExact
        FindExact = _Handler.FindExact(LockType)
        _db = _Handler.CreateDBObject
    End Function
    ''' <summary>
    ''' Each call swaps in a new record object, so read one access row's values before calling
    ''' again.
    ''' </summary>
    Public Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCUACC.FindNext
        FindNext = _Handler.FindNext(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCUACC.FindFirst
        FindFirst = _Handler.FindFirst(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCUACC.FindNearest
        FindNearest = _Handler.FindNearest(LockType)
        _db = _Handler.CreateDBObject
    End Function
    ''' <summary>
    ''' Leaves _db untouched after the handler call.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTCUACC.Update
        Update = _Handler.Update
    End Function
    Public Function Insert() As Boolean Implements IMTCUACC.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' Inserts a clone of the source's record through this handler and then rebuilds _db whatever
    ''' the result.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTCUACC) As Boolean Implements IMTCUACC.InsertFromSimilarTable
        _Handler.CreateDBObject(Table._db.Clone)
        InsertFromSimilarTable = _Handler.Insert
        _db = _Handler.CreateDBObject
    End Function
    Public Function Zap() As Boolean Implements IMTCUACC.Zap
        Zap = _Handler.Zap
    End Function
End Class

''' <summary>
''' Wrapper for the record with the most fields in this file, keyed by lUserId (key 0) and sUserName
''' (key 1).
''' </summary>
Public Class MTCUPF
    Implements IMTCUPF
    ''' <summary>
    ''' Handler that does all table work for this class and creates its record objects.
    ''' </summary>
    Private _Handler As MTCUPFHandler
    ''' <summary>
    ''' Record object behind all the properties below, replaced after each Find and each insert.
    ''' </summary>
    Friend _db As DB_MTCUPF

    Public Sub New()
        Try
            _Handler = New MTCUPFHandler
            _db = _Handler.CreateDBObject
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Key 0 field; SearchByKey0 and SearchByUserId take a value of this type.
    ''' </summary>
    Public Property lUserId() As Integer Implements IMTCUPF.lUserId
        Get
            lUserId = _db.lUserId
        End Get
        Set(value As Integer)
            _db.lUserId = value
        End Set
    End Property
    ''' <summary>
    ''' Key 1 field, searched through SearchByKey1 or SearchByUserName.
    ''' </summary>
    Public Property sUserName() As String Implements IMTCUPF.sUserName
        Get
            sUserName = _db.sUserName
        End Get
        Set(value As String)
            _db.sUserName = value
        End Set
    End Property
    Public Property sFirstName() As String Implements IMTCUPF.sFirstName
        Get
            sFirstName = _db.sFirstName
        End Get
        Set(value As String)
            _db.sFirstName = value
        End Set
    End Property
    Public Property sLastName() As String Implements IMTCUPF.sLastName
        Get
            sLastName = _db.sLastName
        End Get
        Set(value As String)
            _db.sLastName = value
        End Set
    End Property
    Public Property sEmail() As String Implements IMTCUPF.sEmail
        Get
            sEmail = _db.sEmail
        End Get
        Set(value As String)
            _db.sEmail = value
        End Set
    End Property
    Public Property sSPVRights() As String Implements IMTCUPF.sSPVRights
        Get
            sSPVRights = _db.sSPVRights
        End Get
        Set(value As String)
            _db.sSPVRights = value
        End Set
    End Property
    Public Property sPassword() As String Implements IMTCUPF.sPassword
        Get
            sPassword = _db.sPassword
        End Get
        Set(value As String)
            _db.sPassword = value
        End Set
    End Property
    Public Property sPwdReqd() As String Implements IMTCUPF.sPwdReqd
        Get
            sPwdReqd = _db.sPwdReqd
        End Get
        Set(value As String)
            _db.sPwdReqd = value
        End Set
    End Property
    Public Property sIsPasswordEncrypted() As String Implements IMTCUPF.sIsPasswordEncrypted
        Get
            sIsPasswordEncrypted = _db.sIsPasswordEncrypted
        End Get
        Set(value As String)
            _db.sIsPasswordEncrypted = value
        End Set
    End Property
    Public Property sAllowClearUserLogin() As String Implements IMTCUPF.sAllowClearUserLogin
        Get
            sAllowClearUserLogin = _db.sAllowClearUserLogin
        End Get
        Set(value As String)
            _db.sAllowClearUserLogin = value
        End Set
    End Property
    ''' <summary>
    ''' Stored exactly as given, so this class never changes it. Raising it means reading it, adding
    ''' one and setting it back, for example reading 2, setting 3, and then calling Update.
    ''' </summary>
    Public Property lLoginAttempts() As Integer Implements IMTCUPF.lLoginAttempts
        Get
            lLoginAttempts = _db.lLoginAttempts
        End Get
        Set(value As Integer)
            _db.lLoginAttempts = value
        End Set
    End Property
    ''' <summary>
    ''' Short, so values outside -32768 to 32767 fail in conversion before reaching this setter.
    ''' </summary>
    Public Property iPasswordStrength() As Short Implements IMTCUPF.iPasswordStrength
        Get
            iPasswordStrength = _db.iPasswordStrength
        End Get
        Set(value As Short)
            _db.iPasswordStrength = value
        End Set
    End Property
    Public Property sLocked() As String Implements IMTCUPF.sLocked
        Get
            sLocked = _db.sLocked
        End Get
        Set(value As String)
            _db.sLocked = value
        End Set
    End Property
    Public Property sLoggedIn() As String Implements IMTCUPF.sLoggedIn
        Get
            sLoggedIn = _db.sLoggedIn
        End Get
        Set(value As String)
            _db.sLoggedIn = value
        End Set
    End Property
    Public Property sAccess() As String Implements IMTCUPF.sAccess
        Get
            sAccess = _db.sAccess
        End Get
        Set(value As String)
            _db.sAccess = value
        End Set
    End Property
    Public Property sCurrentWorkstationName() As String Implements IMTCUPF.sCurrentWorkstationName
        Get
            sCurrentWorkstationName = _db.sCurrentWorkstationName
        End Get
        Set(value As String)
            _db.sCurrentWorkstationName = value
        End Set
    End Property
    ''' <summary>
    ''' Held as Double in this class, unlike the Integer-typed d-prefixed members of MTCDATA. The
    ''' value is passed through unchanged.
    ''' </summary>
    Public Property dLastLoginDate() As Double Implements IMTCUPF.dLastLoginDate
        Get
            dLastLoginDate = _db.dLastLoginDate
        End Get
        Set(value As Double)
            _db.dLastLoginDate = value
        End Set
    End Property
    Public Property sLastLoginGuid() As String Implements IMTCUPF.sLastLoginGuid
        Get
            sLastLoginGuid = _db.sLastLoginGuid
        End Get
        Set(value As String)
            _db.sLastLoginGuid = value
        End Set
    End Property
    Public Property sShowRSSOnStartup() As String Implements IMTCUPF.sShowRSSOnStartup
        Get
            sShowRSSOnStartup = _db.sShowRSSOnStartup
        End Get
        Set(value As String)
            _db.sShowRSSOnStartup = value
        End Set
    End Property
    Public Property sRSSCheckFeed() As String Implements IMTCUPF.sRSSCheckFeed
        Get
            sRSSCheckFeed = _db.sRSSCheckFeed
        End Get
        Set(value As String)
            _db.sRSSCheckFeed = value
        End Set
    End Property
    ''' <summary>
    ''' Short, so only values that fit in 16 signed bits can be stored. The setter does not mask or
    ''' check individual bits.
    ''' </summary>
    Public Property iRSSFilterFlags() As Short Implements IMTCUPF.iRSSFilterFlags
        Get
            iRSSFilterFlags = _db.iRSSFilterFlags
        End Get
        Set(value As Short)
            _db.iRSSFilterFlags = value
        End Set
    End Property
    Public Property lRSSLastItemID() As Integer Implements IMTCUPF.lRSSLastItemID
        Get
            lRSSLastItemID = _db.lRSSLastItemID
        End Get
        Set(value As Integer)
            _db.lRSSLastItemID = value
        End Set
    End Property
    ''' <summary>
    ''' Double, read and written without conversion, like the other time-like values in this file
    ''' held as Double.
    ''' </summary>
    Public Property dblRSSLatestNewsItemTime() As Double Implements IMTCUPF.dblRSSLatestNewsItemTime
        Get
            dblRSSLatestNewsItemTime = _db.dblRSSLatestNewsItemTime
        End Get
        Set(value As Double)
            _db.dblRSSLatestNewsItemTime = value
        End Set
    End Property
    Public Property lRSSCheckIntervalID() As Integer Implements IMTCUPF.lRSSCheckIntervalID
        Get
            lRSSCheckIntervalID = _db.lRSSCheckIntervalID
        End Get
        Set(value As Integer)
            _db.lRSSCheckIntervalID = value
        End Set
    End Property
    Public Property sGridCollapseClientGroups() As String Implements IMTCUPF.sGridCollapseClientGroups
        Get
            sGridCollapseClientGroups = _db.sGridCollapseClientGroups
        End Get
        Set(value As String)
            _db.sGridCollapseClientGroups = value
        End Set
    End Property
    Public Property sGridShowMyClientsOnly() As String Implements IMTCUPF.sGridShowMyClientsOnly
        Get
            sGridShowMyClientsOnly = _db.sGridShowMyClientsOnly
        End Get
        Set(value As String)
            _db.sGridShowMyClientsOnly = value
        End Set
    End Property
    Public Property sGridSortOrder() As String Implements IMTCUPF.sGridSortOrder
        Get
            sGridSortOrder = _db.sGridSortOrder
        End Get
        Set(value As String)
            _db.sGridSortOrder = value
        End Set
    End Property
    Public Property sGridAlwaysSort() As String Implements IMTCUPF.sGridAlwaysSort
        Get
            sGridAlwaysSort = _db.sGridAlwaysSort
        End Get
        Set(value As String)
            _db.sGridAlwaysSort = value
        End Set
    End Property
    ''' <summary>
    ''' Short value stored unchanged. The allowed range is not limited here beyond what the type
    ''' permits.
    ''' </summary>
    Public Property iGridAlwaysSortBy() As Short Implements IMTCUPF.iGridAlwaysSortBy
        Get
            iGridAlwaysSortBy = _db.iGridAlwaysSortBy
        End Get
        Set(value As Short)
            _db.iGridAlwaysSortBy = value
        End Set
    End Property
    Public Property sShowUserList() As String Implements IMTCUPF.sShowUserList
        Get
            sShowUserList = _db.sShowUserList
        End Get
        Set(value As String)
            _db.sShowUserList = value
        End Set
    End Property
    Public Property sShowStatusList() As String Implements IMTCUPF.sShowStatusList
        Get
            sShowStatusList = _db.sShowStatusList
        End Get
        Set(value As String)
            _db.sShowStatusList = value
        End Set
    End Property
    Public Property sAllowSingleSignIn() As String Implements IMTCUPF.sAllowSingleSignIn
        Get
            sAllowSingleSignIn = _db.sAllowSingleSignIn
        End Get
        Set(value As String)
            _db.sAllowSingleSignIn = value
        End Set
    End Property
    ''' <summary>
    ''' True only when the handler's length matches the record object's computed length for this
    ''' table.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTCUPF.RecordLengthIsValid
        RecordLengthIsValid = (_Handler.Length = _db.CalcRecLen)
    End Function
    Public Function GetLastError() As Integer Implements IMTCUPF.GetLastError
        GetLastError = _Handler.GetLastError
    End Function
    ''' <summary>
    ''' The clone shares field values but nothing else. It has its own handler and record object,
    ''' and its handler is not opened here.
    ''' </summary>
    Public Function Clone() As IMTCUPF Implements IMTCUPF.Clone
        Dim Object1 As MTCUPF = New MTCUPF
        Object1._db._buf.CopyDataBuffer(_db._buf)
        Clone = Object1
    End Function
    Public Function CRC() As Integer Implements IMTCUPF.CRC
        CRC = _db.CalcClientCRC
    End Function
    Public ReadOnly Property TableName As String Implements IMTCUPF.TableName
        Get
            TableName = _Handler.TableName
        End Get
    End Property
    Public ReadOnly Property Count As Integer Implements IMTCUPF.Count
        Get
            Count = _Handler.Count
        End Get
    End Property
    Public ReadOnly Property Length As Integer Implements IMTCUPF.Length
        Get
            Length = _Handler.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTCUPF.ReIndex
        ReIndex = _Handler.ReIndex
    End Function
    Public Function Open(ByVal DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional TrxID As DalleNex.eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTCUPF.Open
        Return _Handler.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTCUPF.Close
        Return _Handler.Close()
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchByUserId both hand the user ID to the handler's key 0 search.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUserId As Integer) Implements IMTCUPF.SearchByKey0
        _Handler.SearchByKey0(lUserId)
    End Sub
    Public Sub SearchByUserId(ByVal lUserId As Integer) Implements IMTCUPF.SearchByUserId
        _Handler.SearchByKey0(lUserId)
    End Sub
    Public Sub PopulateKey0() Implements IMTCUPF.PopulateKey0
        _Handler.PopulateKey0()
    End Sub
    ''' <summary>
    ''' Key 1 search by user name; SearchByUserName is the alias calling the same handler method.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sUserName As String) Implements IMTCUPF.SearchByKey1
        _Handler.SearchByKey1(sUserName)
    End Sub
    Public Sub SearchByUserName(ByVal sUserName As String) Implements IMTCUPF.SearchByUserName
        _Handler.SearchByKey1(sUserName)
    End Sub
    Public Sub PopulateKey1() Implements IMTCUPF.PopulateKey1
        _Handler.PopulateKey1()
    End Sub
    ''' <summary>
    ''' Stores the result and then rebuilds _db regardless of it, as every Find method in these
    ''' classes does.
    ''' </summary>
    Public Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCUPF.FindLessOrEqual
        FindLessOrEqual = _Handler.FindLessOrEqual(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCUPF.FindLessThan
        FindLessThan = _Handler.FindLessThan(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCUPF.FindLast
        FindLast = _Handler.FindLast(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCUPF.FindPrevious
        FindPrevious = _Handler.FindPrevious(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCUPF.FindExact
        FindExact = _Handler.FindExact(LockType)
        _db = _Handler.CreateDBObject
    End Function
    ''' <summary>
    ''' Each step replaces _db, so any values needed from one user record must be read before the
    ''' next call.
    ''' </summary>
    Public Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCUPF.FindNext
        FindNext = _Handler.FindNext(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCUPF.FindFirst
        FindFirst = _Handler.FindFirst(LockType)
        _db = _Handler.CreateDBObject
    End Function
    Public Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTCUPF.FindNearest
        FindNearest = _Handler.FindNearest(LockType)
        _db = _Handler.CreateDBObject
    End Function
    ''' <summary>
    ''' Unlike the Find methods and inserts, Update does not refresh _db afterwards.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTCUPF.Update
        Update = _Handler.Update
    End Function
    Public Function Insert() As Boolean Implements IMTCUPF.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' The source's record is cloned and handed to this handler, inserted, and _db is then rebuilt
    ''' whatever the insert returned.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTCUPF) As Boolean Implements IMTCUPF.InsertFromSimilarTable
        _Handler.CreateDBObject(Table._db.Clone)
        InsertFromSimilarTable = _Handler.Insert
        _db = _Handler.CreateDBObject
    End Function
    ''' <summary>
    ''' Passed straight to the handler, with no confirmation or guard in this class.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTCUPF.Zap
        Zap = _Handler.Zap
    End Function
End Class
