' Exposes a wide record of text codes, Integer dates and numbers, Short line numbers, Single
' quantities and rates, and CURRENCY-marshalled amounts as properties over mRecord. Table
' operations are passed through to mTable. Five keys are offered, numbered 0 to 4, each with a
' numbered Search method, a named twin making the same call, and a Populate method. Every Find and
' InsertFromSimilarTable call reassigns mRecord from mTable.bfh() after calling the table, so
' property values follow the object the table last handed back. Nothing in this class derives one
' field from another.
Imports System.Runtime.InteropServices

''' <summary>
''' Every public member carries an Implements IMTWSLIN clause, so Clone can return the interface
''' type.
''' </summary>
Public Class MTWSLIN
    Implements IMTWSLIN

    ''' <summary>
    ''' Private and created only in the constructor, so all table access goes through the wrapper
    ''' methods.
    ''' </summary>
    Private mTable As dc
    ''' <summary>
    ''' Replaced after each Find and each insert. It is Friend so InsertFromSimilarTable can read
    ''' another MTWSLIN's record.
    ''' </summary>
    Friend mRecord As cx


#Region " Constructors "

    ''' <summary>
    ''' Creates the table and then takes mRecord from mTable.bfh(), so properties have an object as
    ''' soon as construction ends. No Open is called here.
    ''' </summary>
    Public Sub New()
        Try

            Me.mTable = New dc

            Me.mRecord = Me.mTable.bfh()

        Catch e As Exception

            ' A failure in either step is rethrown to the caller.
            Throw e

        End Try
    End Sub
#End Region

#Region " Properties "

    ''' <summary>
    ''' Every property reads or writes the current mRecord object directly. This class does no
    ''' trimming, padding or length check on String fields such as this one.
    ''' </summary>
    Public Property sCode() As String  Implements IMTWSLIN.sCode
        Get
            Return Me.mRecord.sCode
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sCode = Value
        End Set
    End Property

    Public Property sSlsp() As String  Implements IMTWSLIN.sSlsp
        Get
            Return Me.mRecord.sSlsp
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sSlsp = Value
        End Set
    End Property

    Public Property sType() As String  Implements IMTWSLIN.sType
        Get
            Return Me.mRecord.sType
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sType = Value
        End Set
    End Property

    Public Property sIO() As String  Implements IMTWSLIN.sIO
        Get
            Return Me.mRecord.sIO
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sIO = Value
        End Set
    End Property

    ''' <summary>
    ''' Held as an Integer, not a Date, and also the third part of key 4. dInvDate is held the same
    ''' way.
    ''' </summary>
    Public Property dBatchDate() As Integer  Implements IMTWSLIN.dBatchDate
        Get
            Return Me.mRecord.dBatchDate
        End Get
        Set(ByVal Value As Integer)
            Me.mRecord.dBatchDate = Value
        End Set
    End Property

    Public Property lInvNum() As Integer  Implements IMTWSLIN.lInvNum
        Get
            Return Me.mRecord.lInvNum
        End Get
        Set(ByVal Value As Integer)
            Me.mRecord.lInvNum = Value
        End Set
    End Property

    ''' <summary>
    ''' A Short holds at most 32,767, so an invoice line of 40,000 overflows when it is converted
    ''' for this setter. iBatchLine, iOrdLine and iVATRate have the same range.
    ''' </summary>
    Public Property iInvLine() As Short  Implements IMTWSLIN.iInvLine
        Get
            Return Me.mRecord.iInvLine
        End Get
        Set(ByVal Value As Short)
            Me.mRecord.iInvLine = Value
        End Set
    End Property

    Public Property sPCat() As String  Implements IMTWSLIN.sPCat
        Get
            Return Me.mRecord.sPCat
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sPCat = Value
        End Set
    End Property

    Public Property sPCode() As String  Implements IMTWSLIN.sPCode
        Get
            Return Me.mRecord.sPCode
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sPCode = Value
        End Set
    End Property

    Public Property sDesc() As String  Implements IMTWSLIN.sDesc
        Get
            Return Me.mRecord.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sDesc = Value
        End Set
    End Property

    Public Property sByteAlign() As String  Implements IMTWSLIN.sByteAlign
        Get
            Return Me.mRecord.sByteAlign
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sByteAlign = Value
        End Set
    End Property

    ''' <summary>
    ''' Marshalled as an OLE CURRENCY, a 64-bit integer scaled by 10,000, so a price of 12.5 travels
    ''' as 125000. Digits past four decimal places have no room, and the other amount properties use
    ''' the same form.
    ''' </summary>
    Public Property cUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal  Implements IMTWSLIN.cUnitPrice
        Get
            Return Me.mRecord.cUnitPrice
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            Me.mRecord.cUnitPrice = Value
        End Set
    End Property

    Public Property cUnitCost() As <MarshalAs(UnmanagedType.Currency)> Decimal  Implements IMTWSLIN.cUnitCost
        Get
            Return Me.mRecord.cUnitCost
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            Me.mRecord.cUnitCost = Value
        End Set
    End Property

    ''' <summary>
    ''' Both a CURRENCY amount and a Single discount are kept as separate fields. Nothing in this
    ''' class keeps them consistent with each other or with cUnitPrice.
    ''' </summary>
    Public Property cLineDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal  Implements IMTWSLIN.cLineDiscAmt
        Get
            Return Me.mRecord.cLineDiscAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            Me.mRecord.cLineDiscAmt = Value
        End Set
    End Property

    Public Property sngLineDiscPerc() As Single  Implements IMTWSLIN.sngLineDiscPerc
        Get
            Return Me.mRecord.sngLineDiscPerc
        End Get
        Set(ByVal Value As Single)
            Me.mRecord.sngLineDiscPerc = Value
        End Set
    End Property

    ''' <summary>
    ''' Single keeps about seven significant digits, so a quantity of 16,777,217 reads back as
    ''' 16,777,216. The same limit applies to sngTDQty, sngNowQty and sngBOQty.
    ''' </summary>
    Public Property sngOrdQty() As Single  Implements IMTWSLIN.sngOrdQty
        Get
            Return Me.mRecord.sngOrdQty
        End Get
        Set(ByVal Value As Single)
            Me.mRecord.sngOrdQty = Value
        End Set
    End Property

    Public Property sngTDQty() As Single  Implements IMTWSLIN.sngTDQty
        Get
            Return Me.mRecord.sngTDQty
        End Get
        Set(ByVal Value As Single)
            Me.mRecord.sngTDQty = Value
        End Set
    End Property

    Public Property sngNowQty() As Single  Implements IMTWSLIN.sngNowQty
        Get
            Return Me.mRecord.sngNowQty
        End Get
        Set(ByVal Value As Single)
            Me.mRecord.sngNowQty = Value
        End Set
    End Property

    Public Property sngBOQty() As Single  Implements IMTWSLIN.sngBOQty
        Get
            Return Me.mRecord.sngBOQty
        End Get
        Set(ByVal Value As Single)
            Me.mRecord.sngBOQty = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; nothing here computes it from cUnitCost and a quantity. The same is true of
    ''' cNetAmt.
    ''' </summary>
    Public Property cCostAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal  Implements IMTWSLIN.cCostAmt
        Get
            Return Me.mRecord.cCostAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            Me.mRecord.cCostAmt = Value
        End Set
    End Property

    ''' <summary>
    ''' Also the first part of key 2.
    ''' </summary>
    Public Property cNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal  Implements IMTWSLIN.cNetAmt
        Get
            Return Me.mRecord.cNetAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            Me.mRecord.cNetAmt = Value
        End Set
    End Property

    Public Property cVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal  Implements IMTWSLIN.cVATAmt
        Get
            Return Me.mRecord.cVATAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal Value As Decimal)
            Me.mRecord.cVATAmt = Value
        End Set
    End Property

    ''' <summary>
    ''' The Single sngVatRate, the Short iVATRate and the amount cVATAmt are three separate fields.
    ''' This class links none of them.
    ''' </summary>
    Public Property sngVatRate() As Single  Implements IMTWSLIN.sngVatRate
        Get
            Return Me.mRecord.sngVatRate
        End Get
        Set(ByVal Value As Single)
            Me.mRecord.sngVatRate = Value
        End Set
    End Property

    Public Property lBatch() As Integer  Implements IMTWSLIN.lBatch
        Get
            Return Me.mRecord.lBatch
        End Get
        Set(ByVal Value As Integer)
            Me.mRecord.lBatch = Value
        End Set
    End Property

    Public Property iBatchLine() As Short  Implements IMTWSLIN.iBatchLine
        Get
            Return Me.mRecord.iBatchLine
        End Get
        Set(ByVal Value As Short)
            Me.mRecord.iBatchLine = Value
        End Set
    End Property

    Public Property lOrdNum() As Integer  Implements IMTWSLIN.lOrdNum
        Get
            Return Me.mRecord.lOrdNum
        End Get
        Set(ByVal Value As Integer)
            Me.mRecord.lOrdNum = Value
        End Set
    End Property

    Public Property iOrdLine() As Short  Implements IMTWSLIN.iOrdLine
        Get
            Return Me.mRecord.iOrdLine
        End Get
        Set(ByVal Value As Short)
            Me.mRecord.iOrdLine = Value
        End Set
    End Property

    Public Property iVATRate() As Short  Implements IMTWSLIN.iVATRate
        Get
            Return Me.mRecord.iVATRate
        End Get
        Set(ByVal Value As Short)
            Me.mRecord.iVATRate = Value
        End Set
    End Property

    Public Property sPMS() As String  Implements IMTWSLIN.sPMS
        Get
            Return Me.mRecord.sPMS
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sPMS = Value
        End Set
    End Property

    Public Property sCommission() As String  Implements IMTWSLIN.sCommission
        Get
            Return Me.mRecord.sCommission
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sCommission = Value
        End Set
    End Property

    Public Property sGMV() As String  Implements IMTWSLIN.sGMV
        Get
            Return Me.mRecord.sGMV
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sGMV = Value
        End Set
    End Property

    Public Property sChgWho() As String  Implements IMTWSLIN.sChgWho
        Get
            Return Me.mRecord.sChgWho
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sChgWho = Value
        End Set
    End Property

    ''' <summary>
    ''' The first part of key 4.
    ''' </summary>
    Public Property sMarketCode() As String  Implements IMTWSLIN.sMarketCode
        Get
            Return Me.mRecord.sMarketCode
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sMarketCode = Value
        End Set
    End Property

    Public Property sUserComplete() As String  Implements IMTWSLIN.sUserComplete
        Get
            Return Me.mRecord.sUserComplete
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sUserComplete = Value
        End Set
    End Property

    Public Property sUpdatedStock() As String  Implements IMTWSLIN.sUpdatedStock
        Get
            Return Me.mRecord.sUpdatedStock
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sUpdatedStock = Value
        End Set
    End Property

    Public Property dInvDate() As Integer  Implements IMTWSLIN.dInvDate
        Get
            Return Me.mRecord.dInvDate
        End Get
        Set(ByVal Value As Integer)
            Me.mRecord.dInvDate = Value
        End Set
    End Property

    Public Property sGSType() As String  Implements IMTWSLIN.sGSType
        Get
            Return Me.mRecord.sGSType
        End Get
        Set(ByVal Value As String)
            Me.mRecord.sGSType = Value
        End Set
    End Property

#End Region

#Region " Standard Data Object Methods and Functions "

    ''' <summary>
    ''' Returns True only when the table's Length equals the value from mRecord.vk().
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTWSLIN.RecordLengthIsValid
        Return((Me.mTable.Length = Me.mRecord.vk())) 
    End Function

    Public Function GetLastError() As Integer Implements IMTWSLIN.GetLastError
        Return(Me.mTable.GetLastError())
    End Function

    ''' <summary>
    ''' Builds a new MTWSLIN with its own table and passes this record's vj to qk on the new
    ''' record's vj. The new table is not opened by Clone.
    ''' </summary>
    Public Function Clone() As IMTWSLIN Implements IMTWSLIN.Clone
        Dim Temp As New MTWSLIN()

        Temp.mRecord.vj.qk(Me.mRecord.vj)

        Return(Temp)
    End Function

    ''' <summary>
    ''' Reads xe() from whichever object mRecord holds at call time.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTWSLIN.CRC
        Return(Me.mRecord.xe())
    End Function

    Public ReadOnly Property TableName() As String Implements IMTWSLIN.TableName
        Get
            Return(Me.mTable.TableName)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTWSLIN.Count
        Get
            Return(Me.mTable.Count)
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTWSLIN.Length
        Get
            Return(Me.mTable.Length)
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTWSLIN.ReIndex
        Return(Me.mTable.ReIndex())
    End Function

    ''' <summary>
    ''' The ya name also serves keys 0, 1, 2 and 4, PopulateKey0 and the insert setup. The compiler
    ''' tells these apart by argument count and types.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTWSLIN.Open
        Return(Me.mTable.ya(DataPath, FileName, OpenMode, TrxID))
    End Function

    Public Function Close() As Boolean Implements IMTWSLIN.Close
        Return(Me.mTable.Close)
    End Function

#Region "File Specific Methods and Functions"

#Region " Index Procedures "

    ''' <summary>
    ''' Two Strings resolve to ya(String, String). It returns no result, and mRecord is left alone
    ''' until a Find runs.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sPCat As String, ByVal sPCode As String) Implements IMTWSLIN.SearchByKey0
        Me.mTable.ya(sPCat, sPCode)
    End Sub

    Public Sub SearchByPCatPCode(ByVal sPCat As String, ByVal sPCode As String) Implements IMTWSLIN.SearchByPCatPCode
        Me.mTable.ya(sPCat, sPCode)
    End Sub

    Public Sub PopulateKey0() Implements IMTWSLIN.PopulateKey0
        Me.mTable.ya()
    End Sub

    ''' <summary>
    ''' Three Strings resolve to ya(String, String, String). sCode comes first here, ahead of the
    ''' key 0 parts.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sCode As String, ByVal sPCat As String, ByVal sPCode As String) Implements IMTWSLIN.SearchByKey1
        Me.mTable.ya(sCode, sPCat, sPCode)
    End Sub

    Public Sub SearchByCodePCatPCode(ByVal sCode As String, ByVal sPCat As String, ByVal sPCode As String) Implements IMTWSLIN.SearchByCodePCatPCode
        Me.mTable.ya(sCode, sPCat, sPCode)
    End Sub

    Public Sub PopulateKey1() Implements IMTWSLIN.PopulateKey1
        Me.mTable.yb()
    End Sub

    ''' <summary>
    ''' Passes cNetAmt as a plain Decimal; the Currency MarshalAs attribute on the cNetAmt property
    ''' is not on this parameter. The leading Decimal separates this overload from key 1's three
    ''' Strings.
    ''' </summary>
    Public Sub SearchByKey2(ByVal cNetAmt As Decimal, ByVal sCode As String, ByVal sPMS As String) Implements IMTWSLIN.SearchByKey2
        Me.mTable.ya(cNetAmt, sCode, sPMS)
    End Sub

    Public Sub SearchByNetAmtCodePMS(ByVal cNetAmt As Decimal, ByVal sCode As String, ByVal sPMS As String) Implements IMTWSLIN.SearchByNetAmtCodePMS
        Me.mTable.ya(cNetAmt, sCode, sPMS)
    End Sub

    ''' <summary>
    ''' Calls yc with no arguments. The same yc name with two Strings is the key 3 search below,
    ''' told apart only by argument count.
    ''' </summary>
    Public Sub PopulateKey2() Implements IMTWSLIN.PopulateKey2
        Me.mTable.yc()
    End Sub

    ''' <summary>
    ''' Resolves to yc(String, String), not ya, so it cannot be confused with key 0's ya(String,
    ''' String).
    ''' </summary>
    Public Sub SearchByKey3(ByVal sCode As String, ByVal sPMS As String) Implements IMTWSLIN.SearchByKey3
        Me.mTable.yc(sCode, sPMS)
    End Sub

    Public Sub SearchByCodePMS(ByVal sCode As String, ByVal sPMS As String) Implements IMTWSLIN.SearchByCodePMS
        Me.mTable.yc(sCode, sPMS)
    End Sub

    Public Sub PopulateKey3() Implements IMTWSLIN.PopulateKey3
        Me.mTable.yd()
    End Sub

    ''' <summary>
    ''' Resolves to ya(String, String, Integer, Integer), the only four-argument search here. Open's
    ''' four-argument ya differs in its parameter types.
    ''' </summary>
    Public Sub SearchByKey4(ByVal sMarketCode As String, ByVal sCode As String, ByVal dBatchDate As Integer, ByVal lInvNum As Integer) Implements IMTWSLIN.SearchByKey4
        Me.mTable.ya(sMarketCode, sCode, dBatchDate, lInvNum)
    End Sub

    Public Sub SearchByMarketCodeCodeBatchDateInvNum(ByVal sMarketCode As String, ByVal sCode As String, ByVal dBatchDate As Integer, ByVal lInvNum As Integer) Implements IMTWSLIN.SearchByMarketCodeCodeBatchDateInvNum
        Me.mTable.ya(sMarketCode, sCode, dBatchDate, lInvNum)
    End Sub

    Public Sub PopulateKey4() Implements IMTWSLIN.PopulateKey4
        Me.mTable.ye()
    End Sub

#End Region

#Region " Find Procedures "

    ''' <summary>
    ''' Each Find method asks mTable with LockType, which defaults to btrLock.None. It then
    ''' reassigns mRecord from bfh() and returns the table's result unchanged.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWSLIN.FindLessOrEqual
        Dim Result As Boolean
        
        Result = Me.mTable.FindLessOrEqual(LockType)
        ' This runs even after a failed find, so the properties then read whatever bfh() returns.
        Me.mRecord = Me.mTable.bfh()

        Return(Result)
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWSLIN.FindLessThan
        Dim Result As Boolean
        
        Result = Me.mTable.FindLessThan(LockType)
        Me.mRecord = Me.mTable.bfh()

        Return(Result)
    End Function

    ''' <summary>
    ''' The same steps as above, with FindLast as the table call.
    ''' </summary>
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWSLIN.FindLast
        Dim Result As Boolean
        
        Result = Me.mTable.FindLast(LockType)
        Me.mRecord = Me.mTable.bfh()

        Return(Result)
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWSLIN.FindPrevious
        Dim Result As Boolean
        
        Result = Me.mTable.FindPrevious(LockType)
        Me.mRecord = Me.mTable.bfh()

        Return(Result)
    End Function
    
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWSLIN.FindExact
        Dim Result As Boolean
        
        Result = Me.mTable.FindExact(LockType)
        Me.mRecord = Me.mTable.bfh()

        Return(Result)
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWSLIN.FindNext
        Dim Result As Boolean
        
        Result = Me.mTable.FindNext(LockType)
        Me.mRecord = Me.mTable.bfh()

        Return(Result)
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWSLIN.FindFirst
        Dim Result As Boolean
        
        Result = Me.mTable.FindFirst(LockType)
        Me.mRecord = Me.mTable.bfh()

        Return(Result)
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWSLIN.FindNearest
        Dim Result As Boolean
        
        Result = Me.mTable.FindNearest(LockType)
        Me.mRecord = Me.mTable.bfh()

        Return(Result)
    End Function

#End Region

#End Region

#End Region

#Region " Standard Data Modification Methods and Functions "

    ''' <summary>
    ''' Does not reassign mRecord, unlike Insert.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTWSLIN.Update
        Return(Me.mTable.Update())
    End Function

    ''' <summary>
    ''' Passes Me as the source, so this instance's current record is what gets inserted.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTWSLIN.Insert
        Dim Result As Boolean 

        Result = Me.InsertFromSimilarTable(Me)

        Return(Result)
    End Function

    ''' <summary>
    ''' Table may be Me but must not be Nothing, since Table.mRecord is read first. A Clone of that
    ''' record goes to ya, and then mTable.Insert runs.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTWSLIN) As Boolean Implements IMTWSLIN.InsertFromSimilarTable
        Dim Result As Boolean

        'Setup Record Fields for Insertion
        Me.mTable.ya(Table.mRecord.Clone())

        'Reset Record Fields to match members of the FileSpec
        'THIS MUST FOLLOW ANY ROUTINE WHICH CHANGES THE RECORD FIELDS COLLECTION
        Result = Me.mTable.Insert()
        ' Runs whatever Insert returned. When Table is Me, this replaces the very record that was
        ' just cloned.
        Me.mRecord = Me.mTable.bfh()

        Return(Result)
    End Function

    ''' <summary>
    ''' Returns the table's result and leaves mRecord unchanged.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTWSLIN.Zap
        Return(Me.mTable.Zap())
    End Function
#End Region

End Class
