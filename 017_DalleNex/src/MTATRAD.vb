Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the foreign trade table (MTATRAD). The properties read and write the current record in
''' mClass, and database calls go through mFile.
''' </summary>
Public Class MTATRAD
    Implements IMTATRAD

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTATRAD

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTATRADFile

    ' Properties
    Public Property sRetDate() As String Implements IMTATRAD.sRetDate
        Get
            ' sRetDate is kept as a String, unlike dGMVDate, dInvDate and dChgDate, which are
            ' Integers. Date handling therefore differs between these fields.
            sRetDate = Me.mClass.sRetDate
        End Get
        Set(ByVal Value As String)
            Me.mClass.sRetDate = Value
        End Set
    End Property
    ''' <summary>
    ''' iRetPage is a Short, limited to -32768 through 32767.
    ''' </summary>
    Public Property iRetPage() As Short Implements IMTATRAD.iRetPage
        Get
            iRetPage = Me.mClass.iRetPage
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iRetPage = Value
        End Set
    End Property
    Public Property iRetLine() As Short Implements IMTATRAD.iRetLine
        Get
            iRetLine = Me.mClass.iRetLine
        End Get
        Set(ByVal Value As Short)
            ' With Option Strict off, a wider value is converted implicitly here. A number such as
            ' 33000 raises an overflow and does not wrap.
            Me.mClass.iRetLine = Value
        End Set
    End Property
    Public Property sBranch() As String Implements IMTATRAD.sBranch
        Get
            sBranch = Me.mClass.sBranch
        End Get
        Set(ByVal Value As String)
            Me.mClass.sBranch = Value
        End Set
    End Property
    ''' <summary>
    ''' sAD is the first part of key0, key2, key3 and key4. Its value decides the group a record
    ''' falls in under four of the six keys.
    ''' </summary>
    Public Property sAD() As String Implements IMTATRAD.sAD
        Get
            sAD = Me.mClass.sAD
        End Get
        Set(ByVal Value As String)
            ' Only the buffer changes here. The record's position under the sAD-led keys changes
            ' only once the record is written through Insert or Update.
            Me.mClass.sAD = Value
        End Set
    End Property
    Public Property sCode() As String Implements IMTATRAD.sCode
        Get
            sCode = Me.mClass.sCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCode = Value
        End Set
    End Property
    Public Property sPeriod() As String Implements IMTATRAD.sPeriod
        Get
            sPeriod = Me.mClass.sPeriod
        End Get
        Set(ByVal Value As String)
            Me.mClass.sPeriod = Value
        End Set
    End Property
    ''' <summary>
    ''' iOrdLine is the last part of key0, after sAD and lOrdNum, and is also limited to the Short
    ''' range.
    ''' </summary>
    Public Property iOrdLine() As Short Implements IMTATRAD.iOrdLine
        Get
            iOrdLine = Me.mClass.iOrdLine
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iOrdLine = Value
        End Set
    End Property
    Public Property lOrdNum() As Integer Implements IMTATRAD.lOrdNum
        Get
            ' lOrdNum is the middle part of key0, so records with the same sAD sort by order
            ' number and then by line.
            lOrdNum = Me.mClass.lOrdNum
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lOrdNum = Value
        End Set
    End Property
    Public Property lBatch() As Integer Implements IMTATRAD.lBatch
        Get
            ' lBatch is the sole part of key1.
            lBatch = Me.mClass.lBatch
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lBatch = Value
        End Set
    End Property
    Public Property lIntraKey() As Integer Implements IMTATRAD.lIntraKey
        Get
            ' lIntraKey is the sole part of key5. SearchByIntraKey reaches that key.
            lIntraKey = Me.mClass.lIntraKey
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lIntraKey = Value
        End Set
    End Property
    Public Property sISCommCode() As String Implements IMTATRAD.sISCommCode
        Get
            sISCommCode = Me.mClass.sISCommCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sISCommCode = Value
        End Set
    End Property
    Public Property sCurCode() As String Implements IMTATRAD.sCurCode
        Get
            sCurCode = Me.mClass.sCurCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCurCode = Value
        End Set
    End Property
    Public Property sCurSource() As String Implements IMTATRAD.sCurSource
        Get
            sCurSource = Me.mClass.sCurSource
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCurSource = Value
        End Set
    End Property
    ''' <summary>
    ''' The rate is a Single, so it holds about seven significant digits. For example, 1.23456789 is
    ''' stored close to 1.234568.
    ''' </summary>
    Public Property sngRate() As Single Implements IMTATRAD.sngRate
        Get
            sngRate = Me.mClass.sngRate
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngRate = Value
        End Set
    End Property
    ''' <summary>
    ''' The MarshalAs attribute tells COM interop to pass this amount as Currency, a 64-bit integer
    ''' scaled by 10,000. For example, 19.99 crosses as 199900, and any digits past the fourth
    ''' decimal place cannot be carried.
    ''' </summary>
    Public Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTATRAD.cAmt
        Get
            cAmt = Me.mClass.cAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cAmt = Value
        End Set
    End Property
    ''' <summary>
    ''' This field uses the same Currency marshalling as cAmt, so it has the same four-decimal
    ''' limit.
    ''' </summary>
    Public Property cFAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTATRAD.cFAmt
        Get
            cFAmt = Me.mClass.cFAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cFAmt = Value
        End Set
    End Property
    ''' <summary>
    ''' This field is marshalled as Currency like cAmt, so a revaluation such as -0.12345 cannot be
    ''' carried past four decimal places.
    ''' </summary>
    Public Property cReval() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTATRAD.cReval
        Get
            cReval = Me.mClass.cReval
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cReval = Value
        End Set
    End Property
    ''' <summary>
    ''' This field uses the same Currency marshalling and four-decimal limit as the other c-prefixed
    ''' amounts.
    ''' </summary>
    Public Property cEMUAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTATRAD.cEMUAmt
        Get
            cEMUAmt = Me.mClass.cEMUAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cEMUAmt = Value
        End Set
    End Property
    ''' <summary>
    ''' The rate is a Single with the same seven-digit precision as sngRate.
    ''' </summary>
    Public Property sngEMURate() As Single Implements IMTATRAD.sngEMURate
        Get
            sngEMURate = Me.mClass.sngEMURate
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngEMURate = Value
        End Set
    End Property
    Public Property sDelTerms() As String Implements IMTATRAD.sDelTerms
        Get
            sDelTerms = Me.mClass.sDelTerms
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDelTerms = Value
        End Set
    End Property
    Public Property sTrxType1() As String Implements IMTATRAD.sTrxType1
        Get
            sTrxType1 = Me.mClass.sTrxType1
        End Get
        Set(ByVal Value As String)
            Me.mClass.sTrxType1 = Value
        End Set
    End Property
    ''' <summary>
    ''' lNetMass is a whole-number Integer; this layer keeps no fractional part.
    ''' </summary>
    Public Property lNetMass() As Integer Implements IMTATRAD.lNetMass
        Get
            lNetMass = Me.mClass.lNetMass
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lNetMass = Value
        End Set
    End Property
    ''' <summary>
    ''' lISSuppUnits is stored as an Integer, so any fraction is lost in the caller's conversion
    ''' before it reaches the buffer.
    ''' </summary>
    Public Property lISSuppUnits() As Integer Implements IMTATRAD.lISSuppUnits
        Get
            lISSuppUnits = Me.mClass.lISSuppUnits
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lISSuppUnits = Value
        End Set
    End Property
    Public Property sTrxType2() As String Implements IMTATRAD.sTrxType2
        Get
            sTrxType2 = Me.mClass.sTrxType2
        End Get
        Set(ByVal Value As String)
            Me.mClass.sTrxType2 = Value
        End Set
    End Property
    Public Property sDestination() As String Implements IMTATRAD.sDestination
        Get
            sDestination = Me.mClass.sDestination
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDestination = Value
        End Set
    End Property
    Public Property sMode() As String Implements IMTATRAD.sMode
        Get
            sMode = Me.mClass.sMode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sMode = Value
        End Set
    End Property
    Public Property sOrigin() As String Implements IMTATRAD.sOrigin
        Get
            sOrigin = Me.mClass.sOrigin
        End Get
        Set(ByVal Value As String)
            Me.mClass.sOrigin = Value
        End Set
    End Property
    ''' <summary>
    ''' lNoConsign is a plain Integer in the record; no key here includes it.
    ''' </summary>
    Public Property lNoConsign() As Integer Implements IMTATRAD.lNoConsign
        Get
            lNoConsign = Me.mClass.lNoConsign
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lNoConsign = Value
        End Set
    End Property
    Public Property sTradRef() As String Implements IMTATRAD.sTradRef
        Get
            sTradRef = Me.mClass.sTradRef
        End Get
        Set(ByVal Value As String)
            Me.mClass.sTradRef = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTATRAD.sDesc
        Get
            sDesc = Me.mClass.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDesc = Value
        End Set
    End Property
    Public Property sInclSSD() As String Implements IMTATRAD.sInclSSD
        Get
            sInclSSD = Me.mClass.sInclSSD
        End Get
        Set(ByVal Value As String)
            Me.mClass.sInclSSD = Value
        End Set
    End Property
    ''' <summary>
    ''' sngQty is a Single. For example, 16777217 is stored as 16777216.
    ''' </summary>
    Public Property sngQty() As Single Implements IMTATRAD.sngQty
        Get
            sngQty = Me.mClass.sngQty
        End Get
        Set(ByVal Value As Single)
            Me.mClass.sngQty = Value
        End Set
    End Property
    ''' <summary>
    ''' sGMV is the second part of key4, after sAD.
    ''' </summary>
    Public Property sGMV() As String Implements IMTATRAD.sGMV
        Get
            sGMV = Me.mClass.sGMV
        End Get
        Set(ByVal Value As String)
            Me.mClass.sGMV = Value
        End Set
    End Property
    Public Property dGMVDate() As Integer Implements IMTATRAD.dGMVDate
        Get
            dGMVDate = Me.mClass.dGMVDate
        End Get
        Set(ByVal Value As Integer)
            ' dGMVDate is an Integer, not a Date; no conversion happens at this layer.
            Me.mClass.dGMVDate = Value
        End Set
    End Property
    Public Property dInvDate() As Integer Implements IMTATRAD.dInvDate
        Get
            dInvDate = Me.mClass.dInvDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dInvDate = Value
        End Set
    End Property
    Public Property dChgDate() As Integer Implements IMTATRAD.dChgDate
        Get
            dChgDate = Me.mClass.dChgDate
        End Get
        Set(ByVal Value As Integer)
            ' dChgDate is assigned as given; nothing here stamps it automatically when the record
            ' changes.
            Me.mClass.dChgDate = Value
        End Set
    End Property
    Public Property sChgWho() As String Implements IMTATRAD.sChgWho
        Get
            sChgWho = Me.mClass.sChgWho
        End Get
        Set(ByVal Value As String)
            ' sChgWho is also assigned only as given, with no automatic value on Update or Insert.
            Me.mClass.sChgWho = Value
        End Set
    End Property
    Public Property sUnused() As String Implements IMTATRAD.sUnused
        Get
            sUnused = Me.mClass.sUnused
        End Get
        Set(ByVal Value As String)
            ' sUnused is read and written like every other field, so whatever is set here goes
            ' into the buffer that Insert copies.
            Me.mClass.sUnused = Value
        End Set
    End Property

    Public Sub New()
        Me.mFile = New MTATRADFile
        ' mClass starts as the file object's buffer, so properties can be used before Open or any
        ' Find call.
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTATRAD.RecordLengthIsValid
        ' The result is True only if the file's reported length equals the length the record class
        ' defines. A file reporting 300 against a class length of 296 gives False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTATRAD.GetLastError
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTATRAD Implements IMTATRAD.Clone
        ' New MTATRAD creates its own MTATRADFile, so the clone never shares a file object with
        ' this instance.
        Dim NewTable As New MTATRAD
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTATRAD.CRC
        ' The checksum covers only the record mClass points at, so it changes after any Set, Find
        ' or Insert.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTATRAD.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTATRAD.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTATRAD.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTATRAD.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTATRAD.Open
        ' All four arguments pass through unchanged, including the optional ones left at their
        ' defaults.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTATRAD.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal sAD As String, ByVal lOrdNum As Integer, ByVal iOrdLine As Short) Implements IMTATRAD.SearchByKey0
        ' The arguments go to mFile in the order sAD, lOrdNum, iOrdLine. Each SearchBy method is a
        ' Sub and returns nothing. Its named alias forwards identically, so either form can be
        ' used.
        Me.mFile.SearchByKey0(sAD, lOrdNum, iOrdLine)
    End Sub
    Public Sub SearchByADOrdNumOrdLine(ByVal sAD As String, ByVal lOrdNum As Integer, ByVal iOrdLine As Short) Implements IMTATRAD.SearchByADOrdNumOrdLine
        Me.mFile.SearchByKey0(sAD, lOrdNum, iOrdLine)
    End Sub
    Public Sub PopulateKey0() Implements IMTATRAD.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    Public Sub SearchByKey1(ByVal lBatch As Integer) Implements IMTATRAD.SearchByKey1
        ' Key1 uses lBatch alone, so many records can share a value.
        Me.mFile.SearchByKey1(lBatch)
    End Sub
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTATRAD.SearchByBatch
        Me.mFile.SearchByKey1(lBatch)
    End Sub
    Public Sub PopulateKey1() Implements IMTATRAD.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub
    Public Sub SearchByKey2(ByVal sAD As String, ByVal sCode As String) Implements IMTATRAD.SearchByKey2
        ' Key2 pairs sAD with sCode, in that order.
        Me.mFile.SearchByKey2(sAD, sCode)
    End Sub
    Public Sub SearchByADCode(ByVal sAD As String, ByVal sCode As String) Implements IMTATRAD.SearchByADCode
        Me.mFile.SearchByKey2(sAD, sCode)
    End Sub
    Public Sub PopulateKey2() Implements IMTATRAD.PopulateKey2
        Me.mFile.PopulateKey2()
    End Sub
    Public Sub SearchByKey3(ByVal sAD As String, ByVal sPeriod As String) Implements IMTATRAD.SearchByKey3
        ' Key3 pairs sAD with sPeriod. Both are Strings, so swapping the arguments compiles
        ' without error but searches a different key value.
        Me.mFile.SearchByKey3(sAD, sPeriod)
    End Sub
    Public Sub SearchByADPeriod(ByVal sAD As String, ByVal sPeriod As String) Implements IMTATRAD.SearchByADPeriod
        Me.mFile.SearchByKey3(sAD, sPeriod)
    End Sub
    Public Sub PopulateKey3() Implements IMTATRAD.PopulateKey3
        Me.mFile.PopulateKey3()
    End Sub
    Public Sub SearchByKey4(ByVal sAD As String, ByVal sGMV As String) Implements IMTATRAD.SearchByKey4
        ' Key4 pairs sAD with sGMV, in the same order as the alias below.
        Me.mFile.SearchByKey4(sAD, sGMV)
    End Sub
    Public Sub SearchByADGMV(ByVal sAD As String, ByVal sGMV As String) Implements IMTATRAD.SearchByADGMV
        Me.mFile.SearchByKey4(sAD, sGMV)
    End Sub
    Public Sub PopulateKey4() Implements IMTATRAD.PopulateKey4
        Me.mFile.PopulateKey4()
    End Sub
    Public Sub SearchByKey5(ByVal lIntraKey As Integer) Implements IMTATRAD.SearchByKey5
        ' Key5 is the only key made of lIntraKey alone.
        Me.mFile.SearchByKey5(lIntraKey)
    End Sub
    Public Sub SearchByIntraKey(ByVal lIntraKey As Integer) Implements IMTATRAD.SearchByIntraKey
        Me.mFile.SearchByKey5(lIntraKey)
    End Sub
    Public Sub PopulateKey5() Implements IMTATRAD.PopulateKey5
        Me.mFile.PopulateKey5()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRAD.FindLessOrEqual
        ' mClass is rebound whether the find succeeds or fails, so after False the properties show
        ' whatever the file buffer then holds. The same holds for every Find method below.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRAD.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRAD.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRAD.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRAD.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRAD.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRAD.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRAD.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTATRAD.Update
        ' Update does not rebind mClass, unlike the Find methods and Insert.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTATRAD.Insert
        ' Passing Me sends this instance's own record through the same path as an insert from
        ' another MTATRAD.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTATRAD) As Boolean Implements IMTATRAD.InsertFromSimilarTable
        ' mFile is handed Table.mClass.Clone rather than Table.mClass. mClass is then rebound, so
        ' this instance reads the file's buffer after the insert.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTATRAD.Zap
        ' The call is forwarded with no check or confirmation at this level.
        Zap = Me.mFile.Zap()
    End Function
End Class
