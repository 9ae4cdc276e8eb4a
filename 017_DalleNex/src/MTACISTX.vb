Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>This file contains the CIS payment transaction details.</summary>
Public Class MTACISTX
    Implements IMTACISTX

    ''' <summary>
    ''' Each table object owns exactly one file object, created in the constructor and never
    ''' reassigned. Its position, open state and last error are not shared with any other
    ''' MTACISTX, including a clone.
    ''' </summary>
    Private oBtrieveFile As BTI_SRV_MTTRX
    ''' <summary>
    ''' This is the row behind every property. Every search and every insert replaces it with
    ''' GetDefault, and Clone and InsertFromSimilarTable read it directly on other instances.
    ''' </summary>
    Friend oRow As DalleNex.CISTRX

#Region "Construction etc..."

    Public Sub New()
        MyBase.New()
        Try
            ' The file object must exist before the row, because the row is taken from it.
            oBtrieveFile = New DalleNex.BTI_SRV_MTTRX
            oRow = oBtrieveFile.GetDefault
        Catch ex As Exception
            ' A failure in either step is rethrown, so no partly built object is returned.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' dRetDate is the first argument of SearchByKey2, ahead of dPmtDate.
    ''' </summary>
    Public Property dRetDate() As Integer Implements IMTACISTX.dRetDate
        Get
            Return oRow.dRetDate
        End Get
        Set(ByVal value As Integer)
            oRow.dRetDate = value
        End Set
    End Property

    ''' <summary>
    ''' lNamID is the first argument of both SearchByKey1 and SearchByKey4.
    ''' </summary>
    Public Property lNamID() As Integer Implements IMTACISTX.lNamID
        Get
            Return oRow.lNamID
        End Get
        Set(ByVal value As Integer)
            oRow.lNamID = value
        End Set
    End Property

    ''' <summary>
    ''' sChqPrinted is the middle argument of SearchByKey4, between lNamID and dPmtDate.
    ''' </summary>
    Public Property sChqPrinted() As String Implements IMTACISTX.sChqPrinted
        Get
            Return oRow.sChqPrinted
        End Get
        Set(ByVal value As String)
            oRow.sChqPrinted = value
        End Set
    End Property

    ''' <summary>
    ''' dPmtDate is an argument of four of the five searches: Key1, Key2, Key3 and Key4. It is
    ''' always the last one.
    ''' </summary>
    Public Property dPmtDate() As Integer Implements IMTACISTX.dPmtDate
        Get
            Return oRow.dPmtDate
        End Get
        Set(ByVal value As Integer)
            oRow.dPmtDate = value
        End Set
    End Property

    ''' <summary>
    ''' lPmtBatch is the only argument of SearchByKey0.
    ''' </summary>
    Public Property lPmtBatch() As Integer Implements IMTACISTX.lPmtBatch
        Get
            Return oRow.lPmtBatch
        End Get
        Set(ByVal value As Integer)
            oRow.lPmtBatch = value
        End Set
    End Property

    Public Property sCode() As String Implements IMTACISTX.sCode
        Get
            Return oRow.sCode
        End Get
        Set(ByVal value As String)
            oRow.sCode = value
        End Set
    End Property

    Public Property sVerificationStatus() As String Implements IMTACISTX.sVerificationStatus
        Get
            Return oRow.sVerificationStatus
        End Get
        Set(ByVal value As String)
            oRow.sVerificationStatus = value
        End Set
    End Property

    Public Property sVerificationRef() As String Implements IMTACISTX.sVerificationRef
        Get
            Return oRow.sVerificationRef
        End Get
        Set(ByVal value As String)
            oRow.sVerificationRef = value
        End Set
    End Property

    Public Property sReturnRef() As String Implements IMTACISTX.sReturnRef
        Get
            Return oRow.sReturnRef
        End Get
        Set(ByVal value As String)
            oRow.sReturnRef = value
        End Set
    End Property

    Public Property sType() As String Implements IMTACISTX.sType
        Get
            Return oRow.sType
        End Get
        Set(ByVal value As String)
            oRow.sType = value
        End Set
    End Property

    Public Property sYEN() As String Implements IMTACISTX.sYEN
        Get
            Return oRow.sYEN
        End Get
        Set(ByVal value As String)
            oRow.sYEN = value
        End Set
    End Property

    Public Property sCountry() As String Implements IMTACISTX.sCountry
        Get
            Return oRow.sCountry
        End Get
        Set(ByVal value As String)
            oRow.sCountry = value
        End Set
    End Property

    Public Property sUTR() As String Implements IMTACISTX.sUTR
        Get
            Return oRow.sUTR
        End Get
        Set(ByVal value As String)
            oRow.sUTR = value
        End Set
    End Property

    Public Property sChgWho() As String Implements IMTACISTX.sChgWho
        Get
            Return oRow.sChgWho
        End Get
        Set(ByVal value As String)
            oRow.sChgWho = value
        End Set
    End Property

    Public Property dChgDate() As Integer Implements IMTACISTX.dChgDate
        Get
            Return oRow.dChgDate
        End Get
        Set(ByVal value As Integer)
            oRow.dChgDate = value
        End Set
    End Property

    Public Property lCISTreatment() As Integer Implements IMTACISTX.lCISTreatment
        Get
            Return oRow.lCISTreatment
        End Get
        Set(ByVal value As Integer)
            oRow.lCISTreatment = value
        End Set
    End Property

    ''' <summary>
    ''' Under COM interop this Decimal is marshalled as an OLE CURRENCY, a 64-bit integer scaled
    ''' by 10,000. For example, 12.34 travels as 123400. Values with more than four decimal
    ''' places, or outside roughly plus or minus 922 trillion, do not fit.
    ''' </summary>
    Public Property cGrossPmtAllocAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACISTX.cGrossPmtAllocAmt
        Get
            Return oRow.cGrossPmtAllocAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            oRow.cGrossPmtAllocAmt = value
        End Set
    End Property

    ''' <summary>
    ''' This uses the same CURRENCY marshalling as cGrossPmtAllocAmt, so it carries at most four
    ''' decimal places.
    ''' </summary>
    Public Property cVATAllocAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACISTX.cVATAllocAmt
        Get
            Return oRow.cVATAllocAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            oRow.cVATAllocAmt = value
        End Set
    End Property

    ''' <summary>
    ''' This uses the same CURRENCY marshalling, so it carries at most four decimal places.
    ''' </summary>
    Public Property cCISOtherNonTaxableAllocAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACISTX.cCISOtherNonTaxableAllocAmt
        Get
            Return oRow.cCISOtherNonTaxableAllocAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            oRow.cCISOtherNonTaxableAllocAmt = value
        End Set
    End Property

    ''' <summary>
    ''' This uses the same CURRENCY marshalling, so it carries at most four decimal places.
    ''' </summary>
    Public Property cCISOtherTaxableAllocAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACISTX.cCISOtherTaxableAllocAmt
        Get
            Return oRow.cCISOtherTaxableAllocAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            oRow.cCISOtherTaxableAllocAmt = value
        End Set
    End Property

    ''' <summary>
    ''' sngCISRate is a Single, not a currency value. It holds about seven significant digits,
    ''' so 0.2 is stored as 0.200000003. Products of this rate and the Decimal amounts carry
    ''' that error unless they are rounded.
    ''' </summary>
    Public Property sngCISRate() As Single Implements IMTACISTX.sngCISRate
        Get
            Return oRow.sngCISRate
        End Get
        Set(ByVal value As Single)
            oRow.sngCISRate = value
        End Set
    End Property

    ''' <summary>
    ''' This uses the same CURRENCY marshalling as the other amounts.
    ''' </summary>
    Public Property cCISAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACISTX.cCISAmt
        Get
            Return oRow.cCISAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            oRow.cCISAmt = value
        End Set
    End Property

    ''' <summary>
    ''' This uses the same CURRENCY marshalling as the other amounts.
    ''' </summary>
    Public Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACISTX.cDiscAmt
        Get
            Return oRow.cDiscAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            oRow.cDiscAmt = value
        End Set
    End Property

    ''' <summary>
    ''' This uses the same CURRENCY marshalling as the other amounts.
    ''' </summary>
    Public Property cCISLabourAllocAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACISTX.cCISLabourAllocAmt
        Get
            Return oRow.cCISLabourAllocAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            oRow.cCISLabourAllocAmt = value
        End Set
    End Property

    ''' <summary>
    ''' This uses the same CURRENCY marshalling as the other amounts.
    ''' </summary>
    Public Property cCISMaterialsAllocAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTACISTX.cCISMaterialsAllocAmt
        Get
            Return oRow.cCISMaterialsAllocAmt
        End Get
        Set(<MarshalAs(UnmanagedType.Currency)> ByVal value As Decimal)
            oRow.cCISMaterialsAllocAmt = value
        End Set
    End Property

    ''' <summary>
    ''' sPayMethod is not an argument of any search method in this class.
    ''' </summary>
    Public Property sPayMethod() As String Implements IMTACISTX.sPayMethod
        Get
            Return oRow.sPayMethod
        End Get
        Set(ByVal value As String)
            oRow.sPayMethod = value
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
    Public Function RecordLengthIsValid() As Boolean Implements IMTACISTX.RecordLengthIsValid
        ' Both lengths are read at call time, and neither is cached.
        Return oBtrieveFile.Length = oRow.RecordLen
    End Function

    ''' <summary>Provides access to the last value of the BTI_ERROR_CODES enumeration
    '''           returned by the BtrieveAPI for the last call made to the BtrieveAPI.</summary>
    Public Function GetLastError() As Integer Implements IMTACISTX.GetLastError
        ' The value comes from this instance's own file object. Errors raised through a clone
        ' or through another table object are not visible here.
        Return oBtrieveFile.GetLastError
    End Function

    ''' <summary>Creates a copy of this Table.</summary>
    '''<returns>Returns a copy of this Table.</returns>
    '''<remarks>The copy of this Table contains a copy of the Row.</remarks>
    Public Function Clone() As IMTACISTX Implements IMTACISTX.Clone
        ' New runs the full constructor, so the copy gets its own fresh file object, and this
        ' method does not open it. Only the row contents are carried over.
        Dim r As New MTACISTX
        ' CopyFrom writes over the default row that the constructor fetched for the copy.
        r.oRow.Record.CopyFrom(Me.oRow.Record)
        Return r
    End Function

    ''' <summary>Give the cyclic redundancy code for this record. Can only rely on this
    '''           when the record has been read from the file.</summary>
    '''<returns>Returns an integer that represents the cyclic redundancy checks calculated
    '''          from the fields of the Row contained in this object.</returns>
    Public Function CRC() As Integer Implements IMTACISTX.CRC
        Return oRow.CRC
    End Function

    ''' <summary>Provides the name of a file.</summary>
    '''<returns>Returns a string that represents the name of the file.</returns>
    Public ReadOnly Property TableName() As String Implements IMTACISTX.TableName
        Get
            Return oBtrieveFile.TableName
        End Get
    End Property

    ''' <summary>Provides the number of rows in the data file. It is the number of rows that
    '''          satisfy the last query.</summary>
    Public ReadOnly Property Count() As Integer Implements IMTACISTX.Count
        Get
            Return oBtrieveFile.Count
        End Get
    End Property

    ''' <summary>Provides the byte length of the concrete Row object contained in the Table object.</summary>
    Public ReadOnly Property Length() As Integer Implements IMTACISTX.Length
        Get
            Return oBtrieveFile.Length
        End Get
    End Property

    ''' <summary>Instructs the  to re-build all of the indexes specified in the schema for
    '''          the current data file.</summary>
    Public Function ReIndex() As Boolean Implements IMTACISTX.ReIndex
        Return oBtrieveFile.ReIndex
    End Function

#End Region

#Region "User Defined Namespace"
    ''' <summary>Open the data file.</summary>
    '''<param name="DataPath">The path to the data files.</param>
    '''<param name="FileName">A string that represents the name of the data file.</param>
    Overloads Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean _
        Implements IMTACISTX.Open
        ' All four arguments are forwarded unchanged. The defaults are Normal mode and no
        ' transaction ID.
        Return oBtrieveFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    ''' <summary>Close the data file.</summary>
    Public Function Close() As Boolean Implements IMTACISTX.Close
        Return oBtrieveFile.Close
    End Function

    ''' <summary>Search for a row by lPmtBatch </summary>
    Public Overloads Sub SearchByKey0(ByVal lPmtBatch As Integer) Implements IMTACISTX.SearchByKey0
        ' This key has a single segment, lPmtBatch.
        Call oBtrieveFile.SearchByKey0(lPmtBatch)

    End Sub

    ''' <summary>Search for a row by lPmtBatch </summary>
    Public Overloads Sub SearchByPmtBatch(ByVal lPmtBatch As Integer) Implements IMTACISTX.SearchByPmtBatch
        ' This is an alias of SearchByKey0 with the identical call.
        Call oBtrieveFile.SearchByKey0(lPmtBatch)

    End Sub

    '''	<summary>Populates Key0 fields in the Row with data from the member fields in the Table 
    '''          defined as participating in the property.</summary>
    Public Sub PopulateKey0() Implements IMTACISTX.PopulateKey0
        Call oBtrieveFile.PopulateKey0()
    End Sub

    ''' <summary>Search for a row by lNamID  dPmtDate .</summary>
    Public Overloads Sub SearchByKey1(ByVal lNamID As Integer,
                                                    ByVal dPmtDate As Integer) Implements IMTACISTX.SearchByKey1
        ' The order is lNamID, then dPmtDate. Both are Integer, so a call with the two swapped
        ' compiles and runs without complaint.
        Call oBtrieveFile.SearchByKey1(lNamID,
                                                    dPmtDate)

    End Sub

    ''' <summary>Search for a row by lNamID  dPmtDate .</summary>
    Public Overloads Sub SearchByNamIDPmtDate(ByVal lNamID As Integer,
                                                    ByVal dPmtDate As Integer) Implements IMTACISTX.SearchByNamIDPmtDate
        ' This is an alias of SearchByKey1. Keep the two in step.
        Call oBtrieveFile.SearchByKey1(lNamID,
                                                    dPmtDate)

    End Sub

    '''	<summary>Populates Key1 fields in the Row with data from the member fields in the Table 
    '''          defined as participating in the property.</summary>
    Public Sub PopulateKey1() Implements IMTACISTX.PopulateKey1
        Call oBtrieveFile.PopulateKey1()
    End Sub

    ''' <summary>Search for a row by dRetDate  dPmtDate .</summary>
    Public Overloads Sub SearchByKey2(ByVal dRetDate As Integer,
                                                    ByVal dPmtDate As Integer) Implements IMTACISTX.SearchByKey2
        ' The order is dRetDate, then dPmtDate. Both are Integer, so swapping them goes
        ' undetected at compile time.
        Call oBtrieveFile.SearchByKey2(dRetDate,
                                                    dPmtDate)

    End Sub

    ''' <summary>Search for a row by dRetDate  dPmtDate .</summary>
    Public Overloads Sub SearchByRetDatePmtDate(ByVal dRetDate As Integer,
                                                    ByVal dPmtDate As Integer) Implements IMTACISTX.SearchByRetDatePmtDate
        ' This is an alias of SearchByKey2. Keep the two in step.
        Call oBtrieveFile.SearchByKey2(dRetDate,
                                                    dPmtDate)

    End Sub

    '''	<summary>Populates Key2 fields in the Row with data from the member fields in the Table 
    '''          defined as participating in the property.</summary>
    Public Sub PopulateKey2() Implements IMTACISTX.PopulateKey2
        Call oBtrieveFile.PopulateKey2()
    End Sub

    ''' <summary>Search for a row by dPmtDate .</summary>
    Public Overloads Sub SearchByKey3(ByVal dPmtDate As Integer) Implements IMTACISTX.SearchByKey3
        ' dPmtDate here stands alone, although it also ends Key1, Key2 and Key4.
        Call oBtrieveFile.SearchByKey3(dPmtDate)

    End Sub

    ''' <summary>Search for a row by dPmtDate .</summary>
    Public Overloads Sub SearchByPmtDate(ByVal dPmtDate As Integer) Implements IMTACISTX.SearchByPmtDate
        ' This is an alias of SearchByKey3.
        Call oBtrieveFile.SearchByKey3(dPmtDate)

    End Sub

    '''	<summary>Populates Key3 fields in the Row with data from the member fields in the Table 
    '''          defined as participating in the property.</summary>
    Public Sub PopulateKey3() Implements IMTACISTX.PopulateKey3
        Call oBtrieveFile.PopulateKey3()
    End Sub

    ''' <summary>Search for a row by lNamID  sChqPrinted  dPmtDate .</summary>
    Public Overloads Sub SearchByKey4(ByVal lNamID As Integer,
                                                    ByVal sChqPrinted As String,
                                                    ByVal dPmtDate As Integer) Implements IMTACISTX.SearchByKey4
        ' The order is lNamID, sChqPrinted, then dPmtDate. With Option Strict Off, an Integer
        ' passed for sChqPrinted is silently converted to text, while a non-numeric String
        ' passed for lNamID fails at run time with InvalidCastException.
        Call oBtrieveFile.SearchByKey4(lNamID,
                                                    sChqPrinted,
                                                    dPmtDate)

    End Sub

    ''' <summary>Search for a row by lNamID  sChqPrinted  dPmtDate .</summary>
    Public Overloads Sub SearchByNamIDChqPrintedPmtDate(ByVal lNamID As Integer,
                                                    ByVal sChqPrinted As String,
                                                    ByVal dPmtDate As Integer) Implements IMTACISTX.SearchByNamIDChqPrintedPmtDate
        ' This is an alias of SearchByKey4 with the identical argument order.
        Call oBtrieveFile.SearchByKey4(lNamID,
                                                    sChqPrinted,
                                                    dPmtDate)

    End Sub

    '''	<summary>Populates Key4 fields in the Row with data from the member fields in the Table 
    '''          defined as participating in the property.</summary>
    Public Sub PopulateKey4() Implements IMTACISTX.PopulateKey4
        Call oBtrieveFile.PopulateKey4()
    End Sub

#End Region

#Region "Standard Searching Rountines"


    ''' <summary>Searches for a CISTX row that contains a key<SPAN lang=EN-US/> less than, 
    '''          or equal to, the CISTX row's current key<SPAN lang=EN-US/>. This may be used 
    '''          to change the order of the traverse of the data file.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.</param>
    '''<returns>Returns true if a CISTX row containing a key<SPAN lang=EN-US/> less than or equal 
    '''          to the current row's key<SPAN lang=EN-US/> was found. Returns false if no such 
    '''          row was found. If the record is locked and can not be retrieved from the data files, 
    '''          the operation would return false. In no-wait locking mode use GetLastError 
    '''          to determine if the record was not found in the data file or if the record was locked.</returns>
    '''<remarks>After a successful return, use the CISTX object to access fields in the retrieved 
    '''          row.</remarks>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTX.FindLessOrEqual

        Dim q As Boolean

        q = oBtrieveFile.FindLessOrEqual(LockType)
        ' oRow is reassigned whether or not the search succeeded. After a False result, the
        ' properties read whatever row the file object holds, not necessarily the values
        ' searched for.
        oRow = oBtrieveFile.GetDefault

        Return q

    End Function


    ''' <summary>Searches for a CISTX row that contains a key<SPAN lang=EN-US/> less than, the 
    '''          CISTX row's current key<SPAN lang=EN-US/>. This may be used to change the order 
    '''          of the traverse of the data file.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.</param>
    '''<returns>Returns true if a CISTX row containing a key<SPAN lang=EN-US/> less than the current 
    '''          row's key<SPAN lang=EN-US/> was found.</returns>
    '''<remarks>Returns false if no such row was found. If the record is locked and can 
    '''          not be retrieved from the data files, the operation would return false. In 
    '''          no-wait locking mode use GetLastError to determine if the record was not 
    '''          found in the data file or if the record was locked.  After a successful return, 
    '''          use the CISTX object to access fields in the retrieved row.</remarks>
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTX.FindLessThan

        Dim q As Boolean

        q = oBtrieveFile.FindLessThan(LockType)
        ' oRow is refreshed even when nothing earlier was found.
        oRow = oBtrieveFile.GetDefault

        Return q

    End Function

    ''' <summary>Searches for the last CISTX row according to the current key<SPAN lang=EN-US/> property 
    '''          set.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.  </param>
    '''<returns>Returns true if a record was found. Returns false if no such row was found.</returns>
    '''<remarks>If the record is locked and can not be retrieved from the data files, the 
    '''          operation would return false. In no-wait locking mode use GetLastError to 
    '''          determine if the record was not found in the data file or if the record was 
    '''          locked. After a successful return, use the CISTX object to access fields in 
    '''          the retrieved row.</remarks>
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTX.FindLast

        Dim q As Boolean

        q = oBtrieveFile.FindLast(LockType)
        ' oRow is refreshed on failure too, so check the result before reading amounts.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function


    ''' <summary>Searches for the previous CISTX row according to the current key<SPAN lang=EN-US/> 
    '''          property value. Allows for moving backwards through the file using the key<SPAN lang=EN-US/> 
    '''          property value.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.  </param>
    '''<returns>Returns true if a record was found. Returns false if no such row was found.</returns>
    '''<remarks>If the record is locked and can not be retrieved from the data files, the 
    '''          operation would return false. In no-wait locking mode use GetLastError to 
    '''          determine if the record was not found in the data file or if the record was 
    '''          locked. After a successful return, use the CISTX object to access fields in 
    '''          the retrieved row.</remarks>
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTX.FindPrevious

        Dim q As Boolean

        q = oBtrieveFile.FindPrevious(LockType)
        ' oRow is refreshed unconditionally, as in the other navigation calls.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function


    ''' <summary>Searches for a CISTX row that contains a key<SPAN lang=EN-US/> equal to the CISTX row's 
    '''          current key<SPAN lang=EN-US/>.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.</param>
    '''<returns>Returns true if a record was found. Returns false if no such row was found. </returns>
    '''<remarks>If the record is locked and can not be retrieved from the data files, the 
    '''          operation would return false. In no-wait locking mode use GetLastError to 
    '''          determine if the record was not found in the data file or if the record was locked.</remarks>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTX.FindExact

        Dim q As Boolean

        q = oBtrieveFile.FindExact(LockType)
        ' After a False result, the key values set through the properties may no longer be
        ' what oRow shows.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function


    ''' <summary>Searches for the next CISTX row according to the current key<SPAN lang=EN-US/> property 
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
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTX.FindNext

        Dim q As Boolean

        q = oBtrieveFile.FindNext(LockType)
        ' oRow is refreshed after every step, so a loop over payments must test the result
        ' before reading fields.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function


    ''' <summary>Searches for the first CISTX row according to the current key<SPAN lang=EN-US/> 
    '''          property set.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.  </param>
    '''<returns>Returns true if a row was found. Returns false if no such row was found.</returns>
    '''<remarks>If the record is locked and can not be retrieved from the data files, the 
    '''          operation would return false. In no-wait locking mode use GetLastError to 
    '''          determine if the record was not found in the data file or if the record was locked.</remarks>
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTX.FindFirst

        Dim q As Boolean

        q = oBtrieveFile.FindFirst(LockType)
        ' oRow is refreshed unconditionally.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function


    ''' <summary>Searches for a CISTX row equal to or before the value being searched for 
    '''          according to the key<SPAN lang=EN-US/> property value. If a CISTX row is not found 
    '''          equal to the value being searched for, the previous CISTX row will be returned.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.</param>
    '''<returns>Returns true if a row was found. Returns false if no such row was found.</returns>
    '''<remarks>If the record is locked and can not be retrieved from the data files, the 
    '''          operation would return false. In no-wait locking mode use GetLastError to 
    '''          determine if the record was not found in the data file or if the record was locked.</remarks>
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTX.FindNearest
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
    Public Function Update() As Boolean Implements IMTACISTX.Update
        ' No row is passed with SetRow here, and oRow is not reassigned. The update works from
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
    Public Function Insert() As Boolean Implements IMTACISTX.Insert
        ' This delegates to InsertFromSimilarTable with this object, so the inserted values
        ' are the ones set through these properties.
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
    Public Function InsertFromSimilarTable(ByVal Table As MTACISTX) As Boolean Implements IMTACISTX.InsertFromSimilarTable
        Dim q As Boolean

        ' Table must not be Nothing, because its oRow is read first. SetRow has to precede
        ' Insert, which takes no row argument.
        oBtrieveFile.SetRow(Table.oRow.Clone)
        q = oBtrieveFile.Insert
        ' Only this object's oRow is replaced, even when the insert failed. Another instance
        ' passed as Table keeps its own row reference.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function

    ''' <summary>Deletes the entire contents of a file. THERE IS NO RECOVERY.</summary>
    '''<returns>Returns true if successful.</returns>
    Public Function Zap() As Boolean Implements IMTACISTX.Zap
        ' No confirmation, open-mode check or transaction is applied here. The call goes
        ' straight to the file object.
        Return oBtrieveFile.Zap
    End Function

#End Region

End Class
