Option Explicit On

Imports System.Runtime.InteropServices
Imports DalleNex.Constants


#Region "Interface and Recordlayout"
''' <summary>
'''   Public Interface to the MTABANKRecord Layout Type
''' </summary>
Public Interface IMTABANKRecord

#Region " Public Properties "
    ''' <summary>
    ''' A record-only view with the same fields as IMTABANK but no searches, finds or writes. Code
    ''' given only this interface can read and set values but cannot touch the file.
    ''' </summary>
    Property iNum() As Short
    Property sIsActive() As String
    Property sEBanking() As String
    ''' <summary>
    ''' lNLAcct and sNLDept together make up Key 1, in that order.
    ''' </summary>
    Property lNLAcct() As Integer
    Property sNLDept() As String
    Property sDesc() As String
    Property sReconciled() As String
    ''' <summary>
    ''' dLastRecon is an Integer, not a Date, so comparisons and sorting on it are numeric.
    ''' </summary>
    Property dLastRecon() As Integer
    Property iBankAcctType() As Short
    Property sSortCode() As String
    Property sAcctNumber() As String
    Property lLastChq() As Integer
    Property sBACSNum() As String
    Property sAccountName() As String
    Property sBankName() As String
    Property sPostcode() As String
    Property sContact() As String
    Property sTelNo() As String
    Property sEBankingModule() As String
    Property sNotes() As String
    ''' <summary>
    ''' Marshalled as OLE Currency, so only four decimal places survive. For example, 12.5 is
    ''' carried as 125000.
    ''' </summary>
    Property cStmtBalance() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sIBAN() As String
    Property sBIC() As String
    Property sSepaIbanGenerated() As String
#End Region

#Region " Public Methods "

    ''' <summary>
    '''   Creates a copy of the Data buffer currently in use and returnsit as a new instance.
    ''' </summary>
    ''' <returns>A clone of this Btrieve object buffer</returns>
    Function Clone() As IMTABANKRecord

#End Region

End Interface

''' <summary>
'''   Public Interface that represents a Bank Account
''' </summary>
Public Interface IMTABANK

#Region " Public Properties "
    ''' <summary>
    ''' Same fields as IMTABANKRecord; this interface adds key searches, finds and writes on top.
    ''' iNum is the Key 0 value taken by both SearchByKey0 and SearchByNum.
    ''' </summary>
    Property iNum() As Short
    Property sIsActive() As String
    Property sEBanking() As String
    ''' <summary>
    ''' lNLAcct and sNLDept form Key 1; SearchByKey1 and SearchByNLAcctNLDept take them in that
    ''' order.
    ''' </summary>
    Property lNLAcct() As Integer
    Property sNLDept() As String
    Property sDesc() As String
    Property sReconciled() As String
    ''' <summary>
    ''' An Integer date, like dLastRecon on the record interface.
    ''' </summary>
    Property dLastRecon() As Integer
    Property iBankAcctType() As Short
    Property sSortCode() As String
    Property sAcctNumber() As String
    Property lLastChq() As Integer
    Property sBACSNum() As String
    Property sAccountName() As String
    Property sBankName() As String
    Property sAddress(ByVal x As Integer) As String
    Property sPostcode() As String
    Property sContact() As String
    Property sTelNo() As String
    Property sEBankingModule() As String
    Property sNotes() As String
    ''' <summary>
    ''' Currency marshalling keeps four decimal places, as on the record interface.
    ''' </summary>
    Property cStmtBalance() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sIBAN() As String
    Property sBIC() As String
    Property sSepaIbanGenerated() As String
#End Region

#Region " Btrieve Interaction "

    ''' <summary>
    '''   Checks whether the Record length is valid for this version of the record layout
    ''' </summary>
    ''' <returns>Boolean value</returns>
    Function RecordLengthIsValid() As Boolean

    ''' <summary>
    '''   Returns the last error associated with the last operation performed    
    ''' </summary>
    ''' <returns> Returns the last error associated with the last operation performed    </returns>
    Function GetLastError() As Integer

    ''' <summary>
    '''   Creates a copy of the Data buffer currently in use and returnsit as a new instance.
    ''' </summary>
    ''' <returns>A clone of this Btrieve object buffer</returns>
    Function Clone() As IMTABANK

    ''' <summary>
    '''   CRC
    ''' </summary>
    Function CRC() As Integer

    ''' <summary>
    '''   Returns the name of the Target table
    ''' </summary>
    ''' <returns>Name of the table that this Class/Buffer interacts with.</returns>
    ReadOnly Property TableName() As String


    ''' <summary>
    '''   Fetch the current record count on file.
    ''' </summary>
    ''' <returns>The current record count of the file</returns>
    ReadOnly Property Count() As Integer

    ''' <summary>
    '''   Fetch the current Buffer length for this table definition
    ''' </summary>
    ''' <returns>The size of the current buffer length for this version of the table buffer.</returns>
    ReadOnly Property Length() As Integer


    ''' <summary>
    '''   ReIndex the underlying table,
    ''' </summary>
    Function ReIndex() As Boolean


    ''' <summary>
    '''   Opens a database table
    ''' </summary>
    ''' <remarks>
    '''   Open the Database file.
    ''' </remarks>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "",
                           Optional ByVal OpenMode As btrOpen = btrOpen.Normal,
                           Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean

    ''' <summary>
    ''' Returns a Boolean result. The searches and finds that follow act on the table opened by
    ''' Open.
    ''' </summary>
    Function Close() As Boolean


    ''' <summary>
    '''   Search the Key 0 index with the specified values for the current database table.
    ''' </summary>
    ''' <param name="iNum"> '	short int
    ''' </param>
    ''' <remarks>   
    '''   Perform a GetEqual Btrieve Operation against Key 0
    '''   A successful search will return the first record matching
    ''' </remarks>
    Sub SearchByKey0(ByVal iNum As Short)

    ''' <summary>
    '''   Search the Key 0 index with the specified values for the current database table.
    ''' </summary>
    ''' <param name="iNum"> '	short int
    ''' </param>
    ''' <remarks>   
    '''   Perform a GetEqual Btrieve Operation against Key 0
    '''   A successful search will return the first record matching
    ''' </remarks>
    Sub SearchByNum(ByVal iNum As Short)

    ''' <summary> 
    '''   Populate <b>Key 0 - Num</b> in the current record 
    '''   This structure will then be used in the next search or 
    '''   insert operation against this table
    ''' </summary>
    Sub PopulateKey0()


    ''' <summary>
    '''   Search the Key 1 index with the specified values for the current database table.
    ''' </summary>
    ''' <param name="lNLAcct"> '	integer
    ''' </param>
    ''' <param name="sNLDept"> '	string * 8
    ''' </param>
    ''' <remarks>   
    '''   Perform a GetEqual Btrieve Operation against Key 1
    '''   A successful search will return the first record matching
    ''' </remarks>
    Sub SearchByKey1(ByVal lNLAcct As Integer, ByVal sNLDept As String)

    ''' <summary>
    '''   Search the Key 1 index with the specified values for the current database table.
    ''' </summary>
    ''' <param name="lNLAcct"> '	integer
    ''' </param>
    ''' <param name="sNLDept"> '	string * 8
    ''' </param>
    ''' <remarks>   
    '''   Perform a GetEqual Btrieve Operation against Key 1
    '''   A successful search will return the first record matching
    ''' </remarks>
    Sub SearchByNLAcctNLDept(ByVal lNLAcct As Integer, ByVal sNLDept As String)

    ''' <summary> 
    '''   Populate <b>Key 1 - NLAcct/NLDept</b> in the current record 
    '''   This structure will then be used in the next search or 
    '''   insert operation against this table
    ''' </summary>
    Sub PopulateKey1()


    ''' <summary>
    '''   Perform a Find Exact operation against the current database table.
    ''' </summary>
    ''' <param name="LockType">
    '''   A value from the btrLock enumeration that describes
    '''   the lock type or absense thereof that the operation should be performed with.
    ''' </param>
    ''' <returns>
    '''   A Boolean value which represents the results
    '''   of whether the operation was successful 
    '''   <list type="bullet">
    '''     <item>True : The operation was successful</item>
    '''     <item>False : The operation failed</item>
    '''  </list>
    ''' </returns>
    ''' <remarks>
    '''   This function makes the current record equal to the record that was sought. Therefore
    '''   if the current defined record seek was not found then the current record will contain
    '''   NO VALUES.
    ''' </remarks>
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    ''' <summary>
    '''   Perform a Find less than or equal to operation against the current database table.
    ''' </summary>
    ''' <param name="LockType">
    '''   A value from the btrLock enumeration that describes
    '''   the lock type or absense thereof that the operation should be performed with.
    ''' </param>
    ''' <returns>
    '''   A Boolean value which represents the results
    '''   of whether the operation was successful 
    '''   <list type="bullet">
    '''     <item>True : The operation was successful</item>
    '''     <item>False : The operation failed</item>
    '''  </list>
    ''' </returns>
    ''' <remarks>
    '''   This function makes the current record equal to the record that was sought. Therefore
    '''   if the current defined record seek was not found then the current record will contain
    '''   NO VALUES.
    ''' </remarks>
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    ''' <summary>
    '''   Perform a Find less than operation against the current database table.
    ''' </summary>
    ''' <param name="LockType">
    '''   A value from the btrLock enumeration that describes
    '''   the lock type or absense thereof that the operation should be performed with.
    ''' </param>
    ''' <returns>
    '''   A Boolean value which represents the results
    '''   of whether the operation was successful 
    '''   <list type="bullet">
    '''     <item>True : The operation was successful</item>
    '''     <item>False : The operation failed</item>
    '''  </list>
    ''' </returns>
    ''' <remarks>
    '''   This function makes the current record equal to the record that was sought. Therefore
    '''   if the current defined record seek was not found then the current record will contain
    '''   NO VALUES.
    ''' </remarks>
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    ''' <summary>
    '''   Perform a Find Last operation against the current database table.
    ''' </summary>
    ''' <param name="LockType">
    '''   A value from the btrLock enumeration that describes
    '''   the lock type or absense thereof that the operation should be performed with.
    ''' </param>
    ''' <returns>
    '''   A Boolean value which represents the results
    '''   of whether the operation was successful 
    '''   <list type="bullet">
    '''     <item>True : The operation was successful</item>
    '''     <item>False : The operation failed</item>
    '''  </list>
    ''' </returns>
    ''' <remarks>
    '''   This function makes the current record equal to the record that was sought. Therefore
    '''   if the current defined record seek was not found then the current record will contain
    '''   NO VALUES.
    ''' </remarks>
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    ''' <summary>
    '''   Perform a Find previous operation against the current database table.
    ''' </summary>
    ''' <param name="LockType">
    '''   A value from the btrLock enumeration that describes
    '''   the lock type or absense thereof that the operation should be performed with.
    ''' </param>
    ''' <returns>
    '''   A Boolean value which represents the results
    '''   of whether the operation was successful 
    '''   <list type="bullet">
    '''     <item>True : The operation was successful</item>
    '''     <item>False : The operation failed</item>
    '''  </list>
    ''' </returns>
    ''' <remarks>
    '''   This function makes the current record equal to the record that was sought. Therefore
    '''   if the current defined record seek was not found then the current record will contain
    '''   NO VALUES.
    ''' </remarks>
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    ''' <summary>
    '''   Perform a Find next operation against the current database table.
    ''' </summary>
    ''' <param name="LockType">
    '''   A value from the btrLock enumeration that describes
    '''   the lock type or absense thereof that the operation should be performed with.
    ''' </param>
    ''' <returns>
    '''   A Boolean value which represents the results
    '''   of whether the operation was successful 
    '''   <list type="bullet">
    '''     <item>True : The operation was successful</item>
    '''     <item>False : The operation failed</item>
    '''  </list>
    ''' </returns>
    ''' <remarks>
    '''   This function makes the current record equal to the record that was sought. Therefore
    '''   if the current defined record seek was not found then the current record will contain
    '''   NO VALUES.
    ''' </remarks>
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    ''' <summary>
    '''   Perform a Find First operation against the current database table.
    ''' </summary>
    ''' <param name="LockType">
    '''   A value from the btrLock enumeration that describes
    '''   the lock type or absense thereof that the operation should be performed with.
    ''' </param>
    ''' <returns>
    '''   A Boolean value which represents the results
    '''   of whether the operation was successful 
    '''   <list type="bullet">
    '''     <item>True : The operation was successful</item>
    '''     <item>False : The operation failed</item>
    '''  </list>
    ''' </returns>
    ''' <remarks>
    '''   This function makes the current record equal to the record that was sought. Therefore
    '''   if the current defined record seek was not found then the current record will contain
    '''   NO VALUES.
    ''' </remarks>
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    ''' <summary>
    '''   Perform a Find Nearest operation against the current database table.
    ''' </summary>
    ''' <param name="LockType">
    '''   A value from the btrLock enumeration that describes
    '''   the lock type or absense thereof that the operation should be performed with.
    ''' </param>
    ''' <returns>
    '''   A Boolean value which represents the results
    '''   of whether the operation was successful 
    '''   <list type="bullet">
    '''     <item>True : The operation was successful</item>
    '''     <item>False : The operation failed</item>
    '''  </list>
    ''' </returns>
    ''' <remarks>
    '''   This function makes the current record equal to the record that was sought. Therefore
    '''   if the current defined record seek was not found then the current record will contain
    '''   NO VALUES.
    ''' </remarks>
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    ''' <summary>
    '''   Update the current record with this data buffer
    ''' </summary>
    ''' <returns>
    '''   A Boolean value which represents the results
    '''   of whether the update operation was successful 
    ''' </returns>
    ''' <remarks>
    '''   This operation needs to be performed while a record is locked otherwise
    '''   the operation will fail. 
    ''' </remarks>
    Function Update() As Boolean

    ''' <summary>
    ''' Takes no arguments. The new record is whatever the properties hold at the call, so set every
    ''' field first, including the Key 0 and Key 1 values.
    ''' </summary>
    Function Insert() As Boolean

    ''' <summary>
    ''' The parameter is the concrete MTABANK, not IMTABANK, so another implementation of the
    ''' interface cannot be passed in.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTABANK) As Boolean

    Function Zap() As Boolean
#End Region

End Interface

#End Region
