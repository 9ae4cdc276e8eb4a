Option Strict Off
Option Explicit On

''' <summary>Country Codes and Names File.</summary>
Public Class MTACNTRY
    Implements IMTACNTRY

    ''' <summary>
    ''' Each table object owns exactly one file object, created in the constructor and never
    ''' reassigned. Its position, open state and last error belong to this instance only.
    ''' </summary>
    Private oBtrieveFile As BTI_SRV_CNTRY
    ''' <summary>
    ''' This is the row behind every property. Searches and inserts replace it with GetDefault,
    ''' and Clone and InsertFromSimilarTable read it directly on other instances.
    ''' </summary>
    Friend oRow As DalleNex.CNTRY

#Region "Construction etc..."

    Public Sub New()
        MyBase.New()
        Try
            ' The file object must be created first, because the row is obtained from it.
            oBtrieveFile = New DalleNex.BTI_SRV_CNTRY
            oRow = oBtrieveFile.GetDefault
        Catch ex As Exception
            ' The failure is rethrown, so no partly built object is returned.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' sCode is the only argument of SearchByKey0.
    ''' </summary>
    Public Property sCode() As String Implements IMTACNTRY.sCode
        Get
            Return oRow.sCode
        End Get
        Set(ByVal value As String)
            oRow.sCode = value
        End Set
    End Property

    ''' <summary>
    ''' sECCode is the only argument of SearchByKey1.
    ''' </summary>
    Public Property sECCode() As String Implements IMTACNTRY.sECCode
        Get
            Return oRow.sECCode
        End Get
        Set(ByVal value As String)
            oRow.sECCode = value
        End Set
    End Property

    ''' <summary>
    ''' sISCode is the only argument of SearchByKey2, and it is also the second argument of
    ''' SearchByKey4.
    ''' </summary>
    Public Property sISCode() As String Implements IMTACNTRY.sISCode
        Get
            Return oRow.sISCode
        End Get
        Set(ByVal value As String)
            oRow.sISCode = value
        End Set
    End Property

    ''' <summary>
    ''' sName is the only argument of SearchByKey3.
    ''' </summary>
    Public Property sName() As String Implements IMTACNTRY.sName
        Get
            Return oRow.sName
        End Get
        Set(ByVal value As String)
            oRow.sName = value
        End Set
    End Property

    ''' <summary>
    ''' sNotes is not an argument of any search method in this class.
    ''' </summary>
    Public Property sNotes() As String Implements IMTACNTRY.sNotes
        Get
            Return oRow.sNotes
        End Get
        Set(ByVal value As String)
            oRow.sNotes = value
        End Set
    End Property

    ''' <summary>
    ''' sVATNoMask is not an argument of any search method in this class.
    ''' </summary>
    Public Property sVATNoMask() As String Implements IMTACNTRY.sVATNoMask
        Get
            Return oRow.sVATNoMask
        End Get
        Set(ByVal value As String)
            oRow.sVATNoMask = value
        End Set
    End Property

    ''' <summary>
    ''' sECMemberState is the first argument of SearchByKey4, ahead of sISCode.
    ''' </summary>
    Public Property sECMemberState() As String Implements IMTACNTRY.sECMemberState
        Get
            Return oRow.sECMemberState
        End Get
        Set(ByVal value As String)
            oRow.sECMemberState = value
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
    Public Function RecordLengthIsValid() As Boolean Implements IMTACNTRY.RecordLengthIsValid
        ' Both lengths are read at call time, and neither is cached.
        Return oBtrieveFile.Length = oRow.RecordLen
    End Function

    ''' <summary>Provides access to the last value of the BTI_ERROR_CODES enumeration
    '''           returned by the BtrieveAPI for the last call made to the BtrieveAPI.</summary>
    Public Function GetLastError() As Integer Implements IMTACNTRY.GetLastError
        ' The value comes from this instance's own file object. A clone or another table
        ' object reports its own errors, not these.
        Return oBtrieveFile.GetLastError
    End Function

    ''' <summary>Creates a copy of this Table.</summary>
    '''<returns>Returns a copy of this Table.</returns>
    '''<remarks>The copy of this Table contains a copy of the Row.</remarks>
    Public Function Clone() As IMTACNTRY Implements IMTACNTRY.Clone
        ' New runs the full constructor, so the copy gets a fresh file object that this method
        ' does not open. Only the row contents are carried over.
        Dim r As New MTACNTRY
        ' CopyFrom writes over the default row that the constructor fetched for the copy.
        r.oRow.Record.CopyFrom(Me.oRow.Record)
        Return r
    End Function

    ''' <summary>Give the cyclic redundancy code for this record. Can only rely on this
    '''           when the record has been read from the file.</summary>
    '''<returns>Returns an integer that represents the cyclic redundancy checks calculated
    '''          from the fields of the Row contained in this object.</returns>
    Public Function CRC() As Integer Implements IMTACNTRY.CRC
        Return oRow.CRC
    End Function

    ''' <summary>Provides the name of a file.</summary>
    '''<returns>Returns a string that represents the name of the file.</returns>
    Public ReadOnly Property TableName() As String Implements IMTACNTRY.TableName
        Get
            Return oBtrieveFile.TableName
        End Get
    End Property

    ''' <summary>Provides the number of rows in the data file. It is the number of rows that
    '''          satisfy the last query.</summary>
    Public ReadOnly Property Count() As Integer Implements IMTACNTRY.Count
        Get
            Return oBtrieveFile.Count
        End Get
    End Property

    ''' <summary>Provides the byte length of the concrete Row object contained in the Table object.</summary>
    Public ReadOnly Property Length() As Integer Implements IMTACNTRY.Length
        Get
            Return oBtrieveFile.Length
        End Get
    End Property

    ''' <summary>Instructs the  to re-build all of the indexes specified in the schema for
    '''          the current data file.</summary>
    Public Function ReIndex() As Boolean Implements IMTACNTRY.ReIndex
        Return oBtrieveFile.ReIndex
    End Function

#End Region

#Region "User Defined Namespace"
    ''' <summary>Open the data file.</summary>
    '''<param name="DataPath">The path to the data files.</param>
    '''<param name="FileName">A string that represents the name of the data file.</param>
    Overloads Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean _
        Implements IMTACNTRY.Open
        ' All four arguments are forwarded unchanged. The defaults are Normal mode and no
        ' transaction ID.
        Return oBtrieveFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    ''' <summary>Close the data file.</summary>
    Public Function Close() As Boolean Implements IMTACNTRY.Close
        Return oBtrieveFile.Close
    End Function

    ''' <summary>Search for a row by sCode </summary>
    Public Overloads Sub SearchByKey0(ByVal sCode As String) Implements IMTACNTRY.SearchByKey0
        ' Every key in this class takes String arguments, so passing a value meant for a
        ' different key compiles without complaint.
        Call oBtrieveFile.SearchByKey0(sCode)

    End Sub

    ''' <summary>Search for a row by sCode </summary>
    Public Overloads Sub SearchByCode(ByVal sCode As String) Implements IMTACNTRY.SearchByCode
        ' This is an alias of SearchByKey0 with the identical call.
        Call oBtrieveFile.SearchByKey0(sCode)

    End Sub

    '''	<summary>Populates Key0 fields in the Row with data from the member fields in the Table 
    '''          defined as participating in the property.</summary>
    Public Sub PopulateKey0() Implements IMTACNTRY.PopulateKey0
        Call oBtrieveFile.PopulateKey0()
    End Sub

    ''' <summary>Search for a row by sECCode </summary>
    Public Overloads Sub SearchByKey1(ByVal sECCode As String) Implements IMTACNTRY.SearchByKey1
        ' The search is on sECCode alone.
        Call oBtrieveFile.SearchByKey1(sECCode)

    End Sub

    ''' <summary>Search for a row by sECCode </summary>
    Public Overloads Sub SearchByECCode(ByVal sECCode As String) Implements IMTACNTRY.SearchByECCode
        ' This is an alias of SearchByKey1.
        Call oBtrieveFile.SearchByKey1(sECCode)

    End Sub

    '''	<summary>Populates Key1 fields in the Row with data from the member fields in the Table 
    '''          defined as participating in the property.</summary>
    Public Sub PopulateKey1() Implements IMTACNTRY.PopulateKey1
        Call oBtrieveFile.PopulateKey1()
    End Sub

    ''' <summary>Search for a row by sISCode </summary>
    Public Overloads Sub SearchByKey2(ByVal sISCode As String) Implements IMTACNTRY.SearchByKey2
        ' The search is on sISCode alone. The same field also ends Key4.
        Call oBtrieveFile.SearchByKey2(sISCode)

    End Sub

    ''' <summary>Search for a row by sISCode </summary>
    Public Overloads Sub SearchByISCode(ByVal sISCode As String) Implements IMTACNTRY.SearchByISCode
        ' This is an alias of SearchByKey2.
        Call oBtrieveFile.SearchByKey2(sISCode)

    End Sub

    '''	<summary>Populates Key2 fields in the Row with data from the member fields in the Table 
    '''          defined as participating in the property.</summary>
    Public Sub PopulateKey2() Implements IMTACNTRY.PopulateKey2
        Call oBtrieveFile.PopulateKey2()
    End Sub

    ''' <summary>Search for a row by sName </summary>
    Public Overloads Sub SearchByKey3(ByVal sName As String) Implements IMTACNTRY.SearchByKey3
        ' The search is on sName alone.
        Call oBtrieveFile.SearchByKey3(sName)

    End Sub

    ''' <summary>Search for a row by sName </summary>
    Public Overloads Sub SearchByName(ByVal sName As String) Implements IMTACNTRY.SearchByName
        ' This is an alias of SearchByKey3.
        Call oBtrieveFile.SearchByKey3(sName)

    End Sub

    '''	<summary>Populates Key3 fields in the Row with data from the member fields in the Table 
    '''          defined as participating in the property.</summary>
    Public Sub PopulateKey3() Implements IMTACNTRY.PopulateKey3
        Call oBtrieveFile.PopulateKey3()
    End Sub

    ''' <summary>Search for a row by sECMemberState  sISCode .</summary>
    Public Overloads Sub SearchByKey4(ByVal sECMemberState As String,
                                                    ByVal sISCode As String) Implements IMTACNTRY.SearchByKey4
        ' The order is sECMemberState, then sISCode. Both are String, so a call with the two
        ' swapped compiles and runs without complaint.
        Call oBtrieveFile.SearchByKey4(sECMemberState,
                                                    sISCode)

    End Sub

    ''' <summary>Search for a row by sECMemberState  sISCode .</summary>
    Public Overloads Sub SearchByECMemberStateISCode(ByVal sECMemberState As String,
                                                    ByVal sISCode As String) Implements IMTACNTRY.SearchByECMemberStateISCode
        ' This is an alias of SearchByKey4 with the identical argument order. Keep the two in
        ' step.
        Call oBtrieveFile.SearchByKey4(sECMemberState,
                                                    sISCode)

    End Sub

    '''	<summary>Populates Key4 fields in the Row with data from the member fields in the Table 
    '''          defined as participating in the property.</summary>
    Public Sub PopulateKey4() Implements IMTACNTRY.PopulateKey4
        Call oBtrieveFile.PopulateKey4()
    End Sub

#End Region

#Region "Standard Searching Rountines"


    ''' <summary>Searches for a CNTRY row that contains a key<SPAN lang=EN-US/> less than, 
    '''          or equal to, the CNTRY row's current key<SPAN lang=EN-US/>. This may be used 
    '''          to change the order of the traverse of the data file.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.</param>
    '''<returns>Returns true if a CNTRY row containing a key<SPAN lang=EN-US/> less than or equal 
    '''          to the current row's key<SPAN lang=EN-US/> was found. Returns false if no such 
    '''          row was found. If the record is locked and can not be retrieved from the data files, 
    '''          the operation would return false. In no-wait locking mode use GetLastError 
    '''          to determine if the record was not found in the data file or if the record was locked.</returns>
    '''<remarks>After a successful return, use the CNTRY object to access fields in the retrieved 
    '''          row.</remarks>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACNTRY.FindLessOrEqual

        Dim q As Boolean

        q = oBtrieveFile.FindLessOrEqual(LockType)
        ' oRow is reassigned whether or not the search succeeded. After a False result, the
        ' properties read whatever row the file object holds, not necessarily the code
        ' searched for.
        oRow = oBtrieveFile.GetDefault

        Return q

    End Function


    ''' <summary>Searches for a CNTRY row that contains a key<SPAN lang=EN-US/> less than, the 
    '''          CNTRY row's current key<SPAN lang=EN-US/>. This may be used to change the order 
    '''          of the traverse of the data file.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.</param>
    '''<returns>Returns true if a CNTRY row containing a key<SPAN lang=EN-US/> less than the current 
    '''          row's key<SPAN lang=EN-US/> was found.</returns>
    '''<remarks>Returns false if no such row was found. If the record is locked and can 
    '''          not be retrieved from the data files, the operation would return false. In 
    '''          no-wait locking mode use GetLastError to determine if the record was not 
    '''          found in the data file or if the record was locked.  After a successful return, 
    '''          use the CNTRY object to access fields in the retrieved row.</remarks>
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACNTRY.FindLessThan

        Dim q As Boolean

        q = oBtrieveFile.FindLessThan(LockType)
        ' oRow is refreshed even when nothing earlier was found.
        oRow = oBtrieveFile.GetDefault

        Return q

    End Function

    ''' <summary>Searches for the last CNTRY row according to the current key<SPAN lang=EN-US/> property 
    '''          set.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.  </param>
    '''<returns>Returns true if a record was found. Returns false if no such row was found.</returns>
    '''<remarks>If the record is locked and can not be retrieved from the data files, the 
    '''          operation would return false. In no-wait locking mode use GetLastError to 
    '''          determine if the record was not found in the data file or if the record was 
    '''          locked. After a successful return, use the CNTRY object to access fields in 
    '''          the retrieved row.</remarks>
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACNTRY.FindLast

        Dim q As Boolean

        q = oBtrieveFile.FindLast(LockType)
        ' oRow is refreshed on failure too, so check the result before reading the name or
        ' codes.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function


    ''' <summary>Searches for the previous CNTRY row according to the current key<SPAN lang=EN-US/> 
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
    '''          locked. After a successful return, use the CNTRY object to access fields in 
    '''          the retrieved row.</remarks>
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACNTRY.FindPrevious

        Dim q As Boolean

        q = oBtrieveFile.FindPrevious(LockType)
        ' oRow is refreshed unconditionally, as in the other navigation calls.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function


    ''' <summary>Searches for a CNTRY row that contains a key<SPAN lang=EN-US/> equal to the CNTRY row's 
    '''          current key<SPAN lang=EN-US/>.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.</param>
    '''<returns>Returns true if a record was found. Returns false if no such row was found. </returns>
    '''<remarks>If the record is locked and can not be retrieved from the data files, the 
    '''          operation would return false. In no-wait locking mode use GetLastError to 
    '''          determine if the record was not found in the data file or if the record was locked.</remarks>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACNTRY.FindExact

        Dim q As Boolean

        q = oBtrieveFile.FindExact(LockType)
        ' A False result still replaces oRow, so the searched-for code may not be what the
        ' properties show afterwards.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function


    ''' <summary>Searches for the next CNTRY row according to the current key<SPAN lang=EN-US/> property 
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
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACNTRY.FindNext

        Dim q As Boolean

        q = oBtrieveFile.FindNext(LockType)
        ' oRow is refreshed after every step, so a loop over countries must test the result
        ' first.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function


    ''' <summary>Searches for the first CNTRY row according to the current key<SPAN lang=EN-US/> 
    '''          property set.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.  </param>
    '''<returns>Returns true if a row was found. Returns false if no such row was found.</returns>
    '''<remarks>If the record is locked and can not be retrieved from the data files, the 
    '''          operation would return false. In no-wait locking mode use GetLastError to 
    '''          determine if the record was not found in the data file or if the record was locked.</remarks>
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACNTRY.FindFirst

        Dim q As Boolean

        q = oBtrieveFile.FindFirst(LockType)
        ' oRow is refreshed unconditionally.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function


    ''' <summary>Searches for a CNTRY row equal to or before the value being searched for 
    '''          according to the key<SPAN lang=EN-US/> property value. If a CNTRY row is not found 
    '''          equal to the value being searched for, the previous CNTRY row will be returned.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.</param>
    '''<returns>Returns true if a row was found. Returns false if no such row was found.</returns>
    '''<remarks>If the record is locked and can not be retrieved from the data files, the 
    '''          operation would return false. In no-wait locking mode use GetLastError to 
    '''          determine if the record was not found in the data file or if the record was locked.</remarks>
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACNTRY.FindNearest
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
    Public Function Update() As Boolean Implements IMTACNTRY.Update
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
    Public Function Insert() As Boolean Implements IMTACNTRY.Insert
        ' This delegates to InsertFromSimilarTable with this object, so the values set through
        ' these properties are the ones inserted.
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
    Public Function InsertFromSimilarTable(ByVal Table As MTACNTRY) As Boolean Implements IMTACNTRY.InsertFromSimilarTable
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
    Public Function Zap() As Boolean Implements IMTACNTRY.Zap
        ' No confirmation, open-mode check or transaction is applied here. The call goes
        ' straight to the file object.
        Return oBtrieveFile.Zap
    End Function

#End Region

End Class
