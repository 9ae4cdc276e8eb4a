Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>Chart of accounts file.</summary>
Public Class MTACOA
    Implements IMTACOA

    ''' <summary>
    ''' Each table object owns exactly one file object, created in the constructor and never
    ''' reassigned. Its position, open state and last error belong to this instance only, so a
    ''' clone does not share them.
    ''' </summary>
    Private oBtrieveFile As BTI_SRV_COA
    ''' <summary>
    ''' This is the row behind every property, including the period amount arrays. Searches and
    ''' inserts replace it with GetDefault, and Clone and InsertFromSimilarTable read it
    ''' directly on other instances.
    ''' </summary>
    Friend oRow As DalleNex.COA

#Region "Construction etc..."

    Public Sub New()
        MyBase.New()
        Try
            ' The file object must exist before the row, because the row is taken from it.
            oBtrieveFile = New DalleNex.BTI_SRV_COA
            oRow = oBtrieveFile.GetDefault
        Catch ex As Exception
            ' The failure is rethrown, so no partly built object reaches the caller.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' lUniqueID is the only argument of SearchByKey5.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTACOA.lUniqueID
        Get
            Return oRow.lUniqueID
        End Get
        Set(ByVal value As Integer)
            oRow.lUniqueID = value
        End Set
    End Property

    ''' <summary>
    ''' sCat is the first argument of SearchByKey0 and appears in no other search.
    ''' </summary>
    Public Property sCat() As String Implements IMTACOA.sCat
        Get
            Return oRow.sCat
        End Get
        Set(ByVal value As String)
            oRow.sCat = value
        End Set
    End Property

    ''' <summary>
    ''' lNLAcct is an argument of four searches: Key0, Key1, Key2 and Key4. Its position varies:
    ''' second in Key0, first in Key1 and Key2, and last in Key4.
    ''' </summary>
    Public Property lNLAcct() As Integer Implements IMTACOA.lNLAcct
        Get
            Return oRow.lNLAcct
        End Get
        Set(ByVal value As Integer)
            oRow.lNLAcct = value
        End Set
    End Property

    ''' <summary>
    ''' sNLDept ends Key0 and Key2 but leads Key4.
    ''' </summary>
    Public Property sNLDept() As String Implements IMTACOA.sNLDept
        Get
            Return oRow.sNLDept
        End Get
        Set(ByVal value As String)
            oRow.sNLDept = value
        End Set
    End Property

    ''' <summary>
    ''' sDesc is the only argument of SearchByKey3.
    ''' </summary>
    Public Property sDesc() As String Implements IMTACOA.sDesc
        Get
            Return oRow.sDesc
        End Get
        Set(ByVal value As String)
            oRow.sDesc = value
        End Set
    End Property

    ''' <summary>
    ''' sType is not an argument of any search method in this class. Neither are sDC, sClosed,
    ''' sCSIStatus or lAnalType.
    ''' </summary>
    Public Property sType() As String Implements IMTACOA.sType
        Get
            Return oRow.sType
        End Get
        Set(ByVal value As String)
            oRow.sType = value
        End Set
    End Property

    Public Property sDC() As String Implements IMTACOA.sDC
        Get
            Return oRow.sDC
        End Get
        Set(ByVal value As String)
            oRow.sDC = value
        End Set
    End Property

    Public Property sClosed() As String Implements IMTACOA.sClosed
        Get
            Return oRow.sClosed
        End Get
        Set(ByVal value As String)
            oRow.sClosed = value
        End Set
    End Property

    Public Property sCSIStatus() As String Implements IMTACOA.sCSIStatus
        Get
            Return oRow.sCSIStatus
        End Get
        Set(ByVal value As String)
            oRow.sCSIStatus = value
        End Set
    End Property

    Public Property lAnalType() As Integer Implements IMTACOA.lAnalType
        Get
            Return oRow.lAnalType
        End Get
        Set(ByVal value As Integer)
            oRow.lAnalType = value
        End Set
    End Property

    Public Property dtLastUpdate() As Double Implements IMTACOA.dtLastUpdate
        Get
            Return oRow.dtLastUpdate
        End Get
        Set(ByVal value As Double)
            oRow.dtLastUpdate = value
        End Set
    End Property

    ''' <summary>
    ''' Year and Period are plain Integers here, whereas the other amount properties take the
    ''' elvaLixYear and elvaLixPeriod types. No bounds are checked in this class, so any value
    ''' reaches the row as given. Under COM interop the amount is marshalled as an OLE CURRENCY,
    ''' a 64-bit integer scaled by 10,000. For example, 1500.25 travels as 15002500.
    ''' </summary>
    Public Property cAmt(ByVal Year As Integer, ByVal Period As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACOA.cAmt
        Get
            Return oRow.cAmt(Year, Period)
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            oRow.cAmt(Year, Period) = value
        End Set
    End Property

    ''' <summary>
    ''' The indices are passed through unchecked. The amount uses the same CURRENCY marshalling,
    ''' with at most four decimal places.
    ''' </summary>
    Public Property cCrAmt(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACOA.cCrAmt
        Get
            Return oRow.cCrAmt(Year, Period)
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            oRow.cCrAmt(Year, Period) = value
        End Set
    End Property

    ''' <summary>
    ''' The indices are passed through unchecked. The amount uses the same CURRENCY marshalling,
    ''' with at most four decimal places.
    ''' </summary>
    Public Property cDrAmt(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACOA.cDrAmt
        Get
            Return oRow.cDrAmt(Year, Period)
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            oRow.cDrAmt(Year, Period) = value
        End Set
    End Property

    ''' <summary>
    ''' The indices are passed through unchecked. The amount uses the same CURRENCY marshalling.
    ''' </summary>
    Public Property cMinAmt(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACOA.cMinAmt
        Get
            Return oRow.cMinAmt(Year, Period)
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            oRow.cMinAmt(Year, Period) = value
        End Set
    End Property

    ''' <summary>
    ''' The indices are passed through unchecked. The amount uses the same CURRENCY marshalling.
    ''' </summary>
    Public Property cMaxAmt(ByVal Year As elvaLixYear, ByVal Period As elvaLixPeriod) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACOA.cMaxAmt
        Get
            Return oRow.cMaxAmt(Year, Period)
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            oRow.cMaxAmt(Year, Period) = value
        End Set
    End Property


    ''' <summary>Test to see if the byte length of concrete instance of the  used to access
    '''           the data file is the same as the byte length of the . If this is not
    '''           the case the Table would be unable to access the data file.</summary>
    '''<returns>Returns True if the byte length of the concrete instance used by the  is the same
    '''          as the byte length of the Row. Returns False otherwise.</returns>
    '''<remarks>If the Row member variables  are changed or the Schema is updated, AND
    '''         the concrete instance used to access the data file is not altered, this
    '''         routine would return  False.</remarks>
    Public Function RecordLengthIsValid() As Boolean Implements IMTACOA.RecordLengthIsValid
        ' Both lengths are read at call time, and neither is cached.
        Return oBtrieveFile.Length = oRow.RecordLen
    End Function

    ''' <summary>Provides access to the last value of the BTI_ERROR_CODES enumeration
    '''           returned by the BtrieveAPI for the last call made to the BtrieveAPI.</summary>
    Public Function GetLastError() As Integer Implements IMTACOA.GetLastError
        ' The value comes from this instance's own file object. A clone or another table
        ' object reports its own errors.
        Return oBtrieveFile.GetLastError
    End Function

    ''' <summary>Creates a copy of this Table.</summary>
    '''<returns>Returns a copy of this Table.</returns>
    '''<remarks>The copy of this Table contains a copy of the Row.</remarks>
    Public Function Clone() As IMTACOA Implements IMTACOA.Clone
        ' New runs the full constructor, so the copy gets a fresh file object that this method
        ' does not open. Only the row contents, including all period amounts, are carried
        ' over.
        Dim r As New MTACOA
        ' CopyFrom writes over the default row that the constructor fetched for the copy.
        r.oRow.Record.CopyFrom(Me.oRow.Record)
        Return r
    End Function

    ''' <summary>Give the cyclic redundancy code for this record. Can only rely on this
    '''           when the record has been read from the file.</summary>
    '''<returns>Returns an integer that represents the cyclic redundancy checks calculated
    '''          from the fields of the Row contained in this object.</returns>
    Public Function CRC() As Integer Implements IMTACOA.CRC
        Return oRow.CRC
    End Function

    ''' <summary>Provides the name of a file.</summary>
    '''<returns>Returns a string that represents the name of the file.</returns>
    Public ReadOnly Property TableName() As String Implements IMTACOA.TableName
        Get
            Return oBtrieveFile.TableName
        End Get
    End Property

    ''' <summary>Provides the number of rows in the data file. It is the number of rows that
    '''          satisfy the last query.</summary>
    Public ReadOnly Property Count() As Integer Implements IMTACOA.Count
        Get
            Return oBtrieveFile.Count
        End Get
    End Property

    ''' <summary>Provides the byte length of the concrete Row object contained in the Table object.</summary>
    Public ReadOnly Property Length() As Integer Implements IMTACOA.Length
        Get
            Return oBtrieveFile.Length
        End Get
    End Property

    ''' <summary>Instructs the  to re-build all of the indexes specified in the schema for
    '''          the current data file.</summary>
    Public Function ReIndex() As Boolean Implements IMTACOA.ReIndex
        Return oBtrieveFile.ReIndex
    End Function

#End Region

#Region "User Defined Namespace"
    ''' <summary>Open the data file.</summary>
    '''<param name="DataPath">The path to the data files.</param>
    '''<param name="FileName">A string that represents the name of the data file.</param>
    Overloads Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean _
        Implements IMTACOA.Open
        ' All four arguments are forwarded unchanged. The defaults are Normal mode and no
        ' transaction ID.
        Return oBtrieveFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    ''' <summary>Close the data file.</summary>
    Public Function Close() As Boolean Implements IMTACOA.Close
        Return oBtrieveFile.Close
    End Function

    ''' <summary>Search for a row by sCat  lNLAcct  sNLDept .</summary>
    Public Overloads Sub SearchByKey0(ByVal sCat As String,
                                                    ByVal lNLAcct As Integer,
                                                    ByVal sNLDept As String) Implements IMTACOA.SearchByKey0
        ' The order is sCat, lNLAcct, then sNLDept. With Option Strict Off, a String passed
        ' for lNLAcct is converted at run time and fails with InvalidCastException if it is
        ' not numeric.
        Call oBtrieveFile.SearchByKey0(sCat,
                                                    lNLAcct,
                                                    sNLDept)

    End Sub

    ''' <summary>Search for a row by sCat  lNLAcct  sNLDept .</summary>
    Public Overloads Sub SearchByCatNLAcctNLDept(ByVal sCat As String,
                                                    ByVal lNLAcct As Integer,
                                                    ByVal sNLDept As String) Implements IMTACOA.SearchByCatNLAcctNLDept
        ' This is an alias of SearchByKey0 with the identical argument order.
        Call oBtrieveFile.SearchByKey0(sCat,
                                                    lNLAcct,
                                                    sNLDept)

    End Sub

    '''	<summary>Populates Key0 fields in the Row with data from the member fields in the Table 
    '''          defined as participating in the property.</summary>
    Public Sub PopulateKey0() Implements IMTACOA.PopulateKey0
        Call oBtrieveFile.PopulateKey0()
    End Sub

    ''' <summary>Search for a row by lNLAcct </summary>
    Public Overloads Sub SearchByKey1(ByVal lNLAcct As Integer) Implements IMTACOA.SearchByKey1
        ' The search is on the account number alone, with no department.
        Call oBtrieveFile.SearchByKey1(lNLAcct)

    End Sub

    ''' <summary>Search for a row by lNLAcct </summary>
    Public Overloads Sub SearchByNLAcct(ByVal lNLAcct As Integer) Implements IMTACOA.SearchByNLAcct
        ' This is an alias of SearchByKey1.
        Call oBtrieveFile.SearchByKey1(lNLAcct)

    End Sub

    '''	<summary>Populates Key1 fields in the Row with data from the member fields in the Table 
    '''          defined as participating in the property.</summary>
    Public Sub PopulateKey1() Implements IMTACOA.PopulateKey1
        Call oBtrieveFile.PopulateKey1()
    End Sub

    ''' <summary>Search for a row by lNLAcct  sNLDept .</summary>
    Public Overloads Sub SearchByKey2(ByVal lNLAcct As Integer,
                                                    ByVal sNLDept As String) Implements IMTACOA.SearchByKey2
        ' The order is account first, then department. This is the reverse of SearchByKey4.
        Call oBtrieveFile.SearchByKey2(lNLAcct,
                                                    sNLDept)

    End Sub

    ''' <summary>Search for a row by lNLAcct  sNLDept .</summary>
    Public Overloads Sub SearchByNLAcctNLDept(ByVal lNLAcct As Integer,
                                                    ByVal sNLDept As String) Implements IMTACOA.SearchByNLAcctNLDept
        ' This is an alias of SearchByKey2.
        Call oBtrieveFile.SearchByKey2(lNLAcct,
                                                    sNLDept)

    End Sub

    '''	<summary>Populates Key2 fields in the Row with data from the member fields in the Table 
    '''          defined as participating in the property.</summary>
    Public Sub PopulateKey2() Implements IMTACOA.PopulateKey2
        Call oBtrieveFile.PopulateKey2()
    End Sub

    ''' <summary>Search for a row by sDesc </summary>
    Public Overloads Sub SearchByKey3(ByVal sDesc As String) Implements IMTACOA.SearchByKey3
        ' The search is on the description alone.
        Call oBtrieveFile.SearchByKey3(sDesc)

    End Sub

    ''' <summary>Search for a row by sDesc </summary>
    Public Overloads Sub SearchByDesc(ByVal sDesc As String) Implements IMTACOA.SearchByDesc
        ' This is an alias of SearchByKey3.
        Call oBtrieveFile.SearchByKey3(sDesc)

    End Sub

    '''	<summary>Populates Key3 fields in the Row with data from the member fields in the Table 
    '''          defined as participating in the property.</summary>
    Public Sub PopulateKey3() Implements IMTACOA.PopulateKey3
        Call oBtrieveFile.PopulateKey3()
    End Sub

    ''' <summary>Search for a row by sNLDept  lNLAcct .</summary>
    Public Overloads Sub SearchByKey4(ByVal sNLDept As String,
                                                    ByVal lNLAcct As Integer) Implements IMTACOA.SearchByKey4
        ' The department comes first here, then the account, which is the reverse of Key2.
        ' With Option Strict Off, a call copied from Key2 without swapping compiles anyway:
        ' the account Integer silently becomes department text, and a non-numeric department
        ' String fails at run time with InvalidCastException.
        Call oBtrieveFile.SearchByKey4(sNLDept,
                                                    lNLAcct)

    End Sub

    ''' <summary>Search for a row by sNLDept  lNLAcct .</summary>
    Public Overloads Sub SearchByNLDeptNLAcct(ByVal sNLDept As String,
                                                    ByVal lNLAcct As Integer) Implements IMTACOA.SearchByNLDeptNLAcct
        ' This is an alias of SearchByKey4 with the same department-first order.
        Call oBtrieveFile.SearchByKey4(sNLDept,
                                                    lNLAcct)

    End Sub

    '''	<summary>Populates Key4 fields in the Row with data from the member fields in the Table 
    '''          defined as participating in the property.</summary>
    Public Sub PopulateKey4() Implements IMTACOA.PopulateKey4
        Call oBtrieveFile.PopulateKey4()
    End Sub

    ''' <summary>Search for a row by lUniqueID </summary>
    Public Overloads Sub SearchByKey5(ByVal lUniqueID As Integer) Implements IMTACOA.SearchByKey5
        ' The search is on lUniqueID alone.
        Call oBtrieveFile.SearchByKey5(lUniqueID)

    End Sub

    ''' <summary>Search for a row by lUniqueID </summary>
    Public Overloads Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTACOA.SearchByUniqueID
        ' This is an alias of SearchByKey5.
        Call oBtrieveFile.SearchByKey5(lUniqueID)

    End Sub

    '''	<summary>Populates Key5 fields in the Row with data from the member fields in the Table 
    '''          defined as participating in the property.</summary>
    Public Sub PopulateKey5() Implements IMTACOA.PopulateKey5
        Call oBtrieveFile.PopulateKey5()
    End Sub

#End Region

#Region "Standard Searching Rountines"


    ''' <summary>Searches for a COA row that contains a key<SPAN lang=EN-US/> less than, 
    '''          or equal to, the COA row's current key<SPAN lang=EN-US/>. This may be used to 
    '''          change the order of the traverse of the data file.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.</param>
    '''<returns>Returns true if a COA row containing a key<SPAN lang=EN-US/> less than or equal 
    '''          to the current row's key<SPAN lang=EN-US/> was found. Returns false if no such 
    '''          row was found. If the record is locked and can not be retrieved from the data files, 
    '''          the operation would return false. In no-wait locking mode use GetLastError 
    '''          to determine if the record was not found in the data file or if the record was locked.</returns>
    '''<remarks>After a successful return, use the COA object to access fields in the retrieved 
    '''          row.</remarks>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACOA.FindLessOrEqual

        Dim q As Boolean

        q = oBtrieveFile.FindLessOrEqual(LockType)
        ' oRow is reassigned whether or not the search succeeded. After a False result, the
        ' properties, including the period amounts, read whatever row the file object holds.
        oRow = oBtrieveFile.GetDefault

        Return q

    End Function


    ''' <summary>Searches for a COA row that contains a key<SPAN lang=EN-US/> less than, the 
    '''          COA row's current key<SPAN lang=EN-US/>. This may be used to change the order 
    '''          of the traverse of the data file.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.</param>
    '''<returns>Returns true if a COA row containing a key<SPAN lang=EN-US/> less than the current 
    '''          row's key<SPAN lang=EN-US/> was found.</returns>
    '''<remarks>Returns false if no such row was found. If the record is locked and can 
    '''          not be retrieved from the data files, the operation would return false. In 
    '''          no-wait locking mode use GetLastError to determine if the record was not 
    '''          found in the data file or if the record was locked.  After a successful return, 
    '''          use the COA object to access fields in the retrieved row.</remarks>
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACOA.FindLessThan

        Dim q As Boolean

        q = oBtrieveFile.FindLessThan(LockType)
        ' oRow is refreshed even when nothing earlier was found.
        oRow = oBtrieveFile.GetDefault

        Return q

    End Function

    ''' <summary>Searches for the last COA row according to the current key<SPAN lang=EN-US/> property 
    '''          set.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.  </param>
    '''<returns>Returns true if a record was found. Returns false if no such row was found.</returns>
    '''<remarks>If the record is locked and can not be retrieved from the data files, the 
    '''          operation would return false. In no-wait locking mode use GetLastError to 
    '''          determine if the record was not found in the data file or if the record was 
    '''          locked. After a successful return, use the COA object to access fields in the 
    '''          retrieved row.</remarks>
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACOA.FindLast

        Dim q As Boolean

        q = oBtrieveFile.FindLast(LockType)
        ' oRow is refreshed on failure too, so check the result before reading balances.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function


    ''' <summary>Searches for the previous COA row according to the current key<SPAN lang=EN-US/> property 
    '''          value. Allows for moving backwards through the file using the key<SPAN lang=EN-US/> 
    '''          property value.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.  </param>
    '''<returns>Returns true if a record was found. Returns false if no such row was found.</returns>
    '''<remarks>If the record is locked and can not be retrieved from the data files, the 
    '''          operation would return false. In no-wait locking mode use GetLastError to 
    '''          determine if the record was not found in the data file or if the record was 
    '''          locked. After a successful return, use the COA object to access fields in the 
    '''          retrieved row.</remarks>
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACOA.FindPrevious

        Dim q As Boolean

        q = oBtrieveFile.FindPrevious(LockType)
        ' oRow is refreshed unconditionally, as in the other navigation calls.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function


    ''' <summary>Searches for a COA row that contains a key<SPAN lang=EN-US/> equal to the COA row's 
    '''          current key<SPAN lang=EN-US/>.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.</param>
    '''<returns>Returns true if a record was found. Returns false if no such row was found. </returns>
    '''<remarks>If the record is locked and can not be retrieved from the data files, the 
    '''          operation would return false. In no-wait locking mode use GetLastError to 
    '''          determine if the record was not found in the data file or if the record was locked.</remarks>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACOA.FindExact

        Dim q As Boolean

        q = oBtrieveFile.FindExact(LockType)
        ' A False result still replaces oRow, so the searched-for account may not be what the
        ' properties show afterwards.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function


    ''' <summary>Searches for the next COA row according to the current key<SPAN lang=EN-US/> property 
    '''          value. Allows for moving forward through the file using the key<SPAN lang=EN-US/> 
    '''          property value.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.</param>
    '''<returns>Returns true if a record was found. Returns false if no such row was found.</returns>
    '''<remarks>If the record is locked and can not be retrieved from the data files, the 
    '''          operation would return false. In no-wait locking mode use GetLastError to 
    '''          determine if the record was not found in the data file or if the record was locked.</remarks>
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACOA.FindNext

        Dim q As Boolean

        q = oBtrieveFile.FindNext(LockType)
        ' oRow is refreshed after every step, so a loop over accounts must test the result
        ' before reading amounts.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function


    ''' <summary>Searches for the first COA row according to the current key<SPAN lang=EN-US/> 
    '''          property set.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.  </param>
    '''<returns>Returns true if a row was found. Returns false if no such row was found.</returns>
    '''<remarks>If the record is locked and can not be retrieved from the data files, the 
    '''          operation would return false. In no-wait locking mode use GetLastError to 
    '''          determine if the record was not found in the data file or if the record was locked.</remarks>
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACOA.FindFirst

        Dim q As Boolean

        q = oBtrieveFile.FindFirst(LockType)
        ' oRow is refreshed unconditionally.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function


    ''' <summary>Searches for a COA row equal to or before the value being searched for 
    '''          according to the key<SPAN lang=EN-US/> property value. If a COA row is not found 
    '''          equal to the value being searched for, the previous COA row will be returned.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.</param>
    '''<returns>Returns true if a row was found. Returns false if no such row was found.</returns>
    '''<remarks>If the record is locked and can not be retrieved from the data files, the 
    '''          operation would return false. In no-wait locking mode use GetLastError to 
    '''          determine if the record was not found in the data file or if the record was locked.</remarks>
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACOA.FindNearest
        Dim q As Boolean

        q = oBtrieveFile.FindNearest(LockType)
        ' oRow is replaced whatever the outcome.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function

#End Region

#Region "Standard Database Rountines"


    ''' <summary>Performs an Update Operation on the . It is expected that a read operation through 
    '''          one of the searching mechanisms is performed to position the record for
    '''          update.</summary>
    '''<returns>Returns true if successful.</returns>
    '''<remarks>Once performed, the field values of the <see cref="Row"></see> class contained in the 
    '''          <see cref="Table"></see> object have been written to the current record in the data file.
    '''          The current record in the data file will not have changed. During a transaction, 
    '''          the record is not physically updated until the transaction is successfully 
    '''          ended.Use <see cref="GetLastError"></see> to discover the Result of the Update 
    '''          Operation.Currency of the record positioned is maintained on a successful update.
    '''          However, after abort, currency is lost and the record can not be updated without
    '''          repositioning the record again.</remarks>
    Public Function Update() As Boolean Implements IMTACOA.Update
        ' No row is handed over with SetRow, and oRow is not reassigned. The update works from
        ' what the file object already holds.
        Return oBtrieveFile.Update
    End Function

    ''' <summary>Performs an Insert Operation on the .</summary>
    '''<returns>Returns true if successful.</returns>
    '''<remarks>Once performed, the member variables of the <see cref="Row"></see> class contained 
    '''          in the <see cref="Table"></see> object have been written as a new record in
    '''          the data file. Use <see cref="GetLastError"></see> to discover the Result of 
    '''          the Insert Operation. The currency of the <see cref="Table"></see> (come from 
    '''          record positioned) is maintained on insert. However, while currency is of 
    '''          little importance in a multi-user environment, the fact that the record in 
    '''          the data file is not locked, during a transaction the record inserted can 
    '''          immediately be updated without reposition.</remarks>
    Public Function Insert() As Boolean Implements IMTACOA.Insert
        ' This delegates to InsertFromSimilarTable with this object, so the values and amounts
        ' set through these properties are the ones inserted.
        Return InsertFromSimilarTable(Me)
    End Function

    ''' <summary>Performs an Insert Operation on the .  The values of the member variables
    '''           of the T object are used to populate the Key Segment fields in the  object.
    '''          The actual value of the Key Segment Fields in the  should be populated with
    '''           the values from the member variables of the T object before it can be inserted
    '''           into the data file.</summary>
    '''<returns>Returns True if successful.</returns>
    '''<remarks>Once performed, the member variables of the <see cref="Row"></see> class contained 
    '''          in the <see cref="Table"></see> object have been written as a new record in
    '''          the data file. Use <see cref="GetLastError"></see> to discover the Result of 
    '''          the Insert Operation. The currency of the <see cref="Table"></see> (come from 
    '''          record positioned) is maintained on insert. However, while currency is of 
    '''          little importance in a multi-user environment, the fact that the record in 
    '''          the data file is not locked, during a transaction the record inserted can 
    '''          immediately be updated without reposition.</remarks>
    Public Function InsertFromSimilarTable(ByVal Table As MTACOA) As Boolean Implements IMTACOA.InsertFromSimilarTable
        Dim q As Boolean

        ' Table must not be Nothing, because its oRow is read first. SetRow must come before
        ' Insert, which takes no row argument.
        oBtrieveFile.SetRow(Table.oRow.Clone)
        q = oBtrieveFile.Insert
        ' Only this object's oRow is replaced, even when the insert failed. Another instance
        ' passed as Table is not reassigned.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function

    ''' <summary>Deletes the entire contents of a file. THERE IS NO RECOVERY.</summary>
    '''<returns>Returns true if successful.</returns>
    Public Function Zap() As Boolean Implements IMTACOA.Zap
        ' No confirmation, open-mode check or transaction is applied here. The call goes
        ' straight to the file object.
        Return oBtrieveFile.Zap
    End Function

#End Region

End Class
