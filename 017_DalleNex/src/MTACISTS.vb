Option Strict Off
Option Explicit On

''' <summary>Table object wrapping the CISTS file.</summary>
Public Class MTACISTS
    Implements IMTACISTS

    ''' <summary>
    ''' Each table object owns exactly one file object. It is created in the constructor and
    ''' never reassigned. Whatever position, open state and last error that file object keeps
    ''' belong to this instance alone, so two MTACISTS instances never share them, and neither
    ''' does a clone.
    ''' </summary>
    Private oBtrieveFile As BTI_SRV_MTTSF
    ''' <summary>
    ''' This is the row the properties read and write. Every search and every insert reassigns
    ''' it from GetDefault. Clone and InsertFromSimilarTable also read it directly on other
    ''' instances.
    ''' </summary>
    Friend oRow As DalleNex.CISTS

#Region "Construction etc..."

    Public Sub New()
        MyBase.New()
        Try
            ' The file object has to exist before the row, because the row is taken from it.
            ' Reversing these two lines would call GetDefault on Nothing.
            oBtrieveFile = New DalleNex.BTI_SRV_MTTSF
            oRow = oBtrieveFile.GetDefault
        Catch ex As Exception
            ' Any failure while building the file object or fetching its row is rethrown, so
            ' the caller never receives a half-built table object.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' The properties keep no state of their own and go straight to oRow. A value set here
    ''' lasts only until the next search or insert replaces oRow.
    ''' </summary>
    Public Property lNamID() As Integer Implements IMTACISTS.lNamID
        Get
            Return oRow.lNamID
        End Get
        Set(ByVal value As Integer)
            oRow.lNamID = value
        End Set
    End Property

    ''' <summary>
    ''' dActiveDate is passed to SearchByKey0 after lNamID.
    ''' </summary>
    Public Property dActiveDate() As Integer Implements IMTACISTS.dActiveDate
        Get
            Return oRow.dActiveDate
        End Get
        Set(ByVal value As Integer)
            oRow.dActiveDate = value
        End Set
    End Property

    ''' <summary>
    ''' sStatus is not an argument of either search method, so this class offers no way to
    ''' locate a row by it.
    ''' </summary>
    Public Property sStatus() As String Implements IMTACISTS.sStatus
        Get
            Return oRow.sStatus
        End Get
        Set(ByVal value As String)
            oRow.sStatus = value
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
    Public Function RecordLengthIsValid() As Boolean Implements IMTACISTS.RecordLengthIsValid
        ' Both lengths are read at call time, and neither is cached in this class.
        Return oBtrieveFile.Length = oRow.RecordLen
    End Function

    ''' <summary>Provides access to the last value of the BTI_ERROR_CODES enumeration
    '''           returned by the BtrieveAPI for the last call made to the BtrieveAPI.</summary>
    Public Function GetLastError() As Integer Implements IMTACISTS.GetLastError
        ' The value comes from this instance's own file object. An error raised through a
        ' clone or through another table object is not visible here.
        Return oBtrieveFile.GetLastError
    End Function

    ''' <summary>Creates a copy of this Table.</summary>
    '''<returns>Returns a copy of this Table.</returns>
    '''<remarks>The copy of this Table contains a copy of the Row.</remarks>
    Public Function Clone() As IMTACISTS Implements IMTACISTS.Clone
        ' New runs the full constructor, so the copy gets a fresh file object of its own, and
        ' this method does not open it. Only the row contents are carried over, not the open
        ' state or position.
        Dim r As New MTACISTS
        ' CopyFrom writes over the default row that the constructor fetched for the copy.
        r.oRow.Record.CopyFrom(Me.oRow.Record)
        Return r
    End Function

    ''' <summary>Give the cyclic redundancy code for this record. Can only rely on this
    '''           when the record has been read from the file.</summary>
    '''<returns>Returns an integer that represents the cyclic redundancy checks calculated
    '''          from the fields of the Row contained in this object.</returns>
    Public Function CRC() As Integer Implements IMTACISTS.CRC
        Return oRow.CRC
    End Function

    ''' <summary>Provides the name of a file.</summary>
    '''<returns>Returns a string that represents the name of the file.</returns>
    Public ReadOnly Property TableName() As String Implements IMTACISTS.TableName
        Get
            Return oBtrieveFile.TableName
        End Get
    End Property

    ''' <summary>Provides the number of rows in the data file. It is the number of rows that
    '''          satisfy the last query.</summary>
    Public ReadOnly Property Count() As Integer Implements IMTACISTS.Count
        Get
            Return oBtrieveFile.Count
        End Get
    End Property

    ''' <summary>Provides the byte length of the concrete Row object contained in the Table object.</summary>
    Public ReadOnly Property Length() As Integer Implements IMTACISTS.Length
        Get
            Return oBtrieveFile.Length
        End Get
    End Property

    ''' <summary>Instructs the  to re-build all of the indexes specified in the schema for
    '''          the current data file.</summary>
    Public Function ReIndex() As Boolean Implements IMTACISTS.ReIndex
        Return oBtrieveFile.ReIndex
    End Function

#End Region

#Region "User Defined Namespace"
    ''' <summary>Open the data file.</summary>
    '''<param name="DataPath">The path to the data files.</param>
    '''<param name="FileName">A string that represents the name of the data file.</param>
    Overloads Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean _
        Implements IMTACISTS.Open
        ' All four arguments are forwarded unchanged. By default the file opens in Normal mode
        ' with no transaction ID.
        Return oBtrieveFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    ''' <summary>Close the data file.</summary>
    Public Function Close() As Boolean Implements IMTACISTS.Close
        Return oBtrieveFile.Close
    End Function

    ''' <summary>Search for a row by lNamID  dActiveDate .</summary>
    Public Overloads Sub SearchByKey0(ByVal lNamID As Integer,
                                                    ByVal dActiveDate As Integer) Implements IMTACISTS.SearchByKey0
        ' The arguments must follow the segment order lNamID, then dActiveDate. Both are
        ' Integer, so a call with the two swapped compiles and runs without complaint.
        Call oBtrieveFile.SearchByKey0(lNamID,
                                                    dActiveDate)

    End Sub

    ''' <summary>Search for a row by lNamID  dActiveDate .</summary>
    Public Overloads Sub SearchByNamIDActiveDate(ByVal lNamID As Integer,
                                                    ByVal dActiveDate As Integer) Implements IMTACISTS.SearchByNamIDActiveDate
        ' This is an alias of SearchByKey0 with an identical call. If the key's segments
        ' change, keep the two in step.
        Call oBtrieveFile.SearchByKey0(lNamID,
                                                    dActiveDate)

    End Sub

    '''	<summary>Populates Key0 fields in the Row with data from the member fields in the Table 
    '''          defined as participating in the property.</summary>
    Public Sub PopulateKey0() Implements IMTACISTS.PopulateKey0
        Call oBtrieveFile.PopulateKey0()
    End Sub

#End Region

#Region "Standard Searching Rountines"


    ''' <summary>Searches for a CISTS row that contains a key<SPAN lang=EN-US/> less than, 
    '''          or equal to, the CISTS row's current key<SPAN lang=EN-US/>. This may be used 
    '''          to change the order of the traverse of the data file.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.</param>
    '''<returns>Returns true if a CISTS row containing a key<SPAN lang=EN-US/> less than or equal 
    '''          to the current row's key<SPAN lang=EN-US/> was found. Returns false if no such 
    '''          row was found. If the record is locked and can not be retrieved from the data files, 
    '''          the operation would return false. In no-wait locking mode use GetLastError 
    '''          to determine if the record was not found in the data file or if the record was locked.</returns>
    '''<remarks>After a successful return, use the CISTS object to access fields in the retrieved 
    '''          row.</remarks>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTS.FindLessOrEqual

        Dim q As Boolean

        q = oBtrieveFile.FindLessOrEqual(LockType)
        ' oRow is reassigned whether or not the search succeeded. After a False result, the
        ' properties read whatever row the file object then holds. Do not rely on search
        ' values set through the properties surviving a failed call.
        oRow = oBtrieveFile.GetDefault

        Return q

    End Function


    ''' <summary>Searches for a CISTS row that contains a key<SPAN lang=EN-US/> less than, the 
    '''          CISTS row's current key<SPAN lang=EN-US/>. This may be used to change the order 
    '''          of the traverse of the data file.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.</param>
    '''<returns>Returns true if a CISTS row containing a key<SPAN lang=EN-US/> less than the current 
    '''          row's key<SPAN lang=EN-US/> was found.</returns>
    '''<remarks>Returns false if no such row was found. If the record is locked and can 
    '''          not be retrieved from the data files, the operation would return false. In 
    '''          no-wait locking mode use GetLastError to determine if the record was not 
    '''          found in the data file or if the record was locked.  After a successful return, 
    '''          use the CISTS object to access fields in the retrieved row.</remarks>
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTS.FindLessThan

        Dim q As Boolean

        q = oBtrieveFile.FindLessThan(LockType)
        ' As in FindLessOrEqual, oRow is refreshed even when nothing earlier was found.
        oRow = oBtrieveFile.GetDefault

        Return q

    End Function

    ''' <summary>Searches for the last CISTS row according to the current key<SPAN lang=EN-US/> property 
    '''          set.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.  </param>
    '''<returns>Returns true if a record was found. Returns false if no such row was found.</returns>
    '''<remarks>If the record is locked and can not be retrieved from the data files, the 
    '''          operation would return false. In no-wait locking mode use GetLastError to 
    '''          determine if the record was not found in the data file or if the record was 
    '''          locked. After a successful return, use the CISTS object to access fields in 
    '''          the retrieved row.</remarks>
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTS.FindLast

        Dim q As Boolean

        q = oBtrieveFile.FindLast(LockType)
        ' oRow is refreshed on failure too, so check the result before reading fields.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function


    ''' <summary>Searches for the previous CISTS row according to the current key<SPAN lang=EN-US/> 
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
    '''          locked. After a successful return, use the CISTS object to access fields in 
    '''          the retrieved row.</remarks>
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTS.FindPrevious

        Dim q As Boolean

        q = oBtrieveFile.FindPrevious(LockType)
        ' oRow is refreshed unconditionally, as in the other navigation calls.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function


    ''' <summary>Searches for a CISTS row that contains a key<SPAN lang=EN-US/> equal to the CISTS row's 
    '''          current key<SPAN lang=EN-US/>.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.</param>
    '''<returns>Returns true if a record was found. Returns false if no such row was found. </returns>
    '''<remarks>If the record is locked and can not be retrieved from the data files, the 
    '''          operation would return false. In no-wait locking mode use GetLastError to 
    '''          determine if the record was not found in the data file or if the record was locked.</remarks>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTS.FindExact

        Dim q As Boolean

        q = oBtrieveFile.FindExact(LockType)
        ' After a False result, the properties no longer reliably show the values that were
        ' searched for, because oRow has been reassigned.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function


    ''' <summary>Searches for the next CISTS row according to the current key<SPAN lang=EN-US/> property 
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
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTS.FindNext

        Dim q As Boolean

        q = oBtrieveFile.FindNext(LockType)
        ' oRow is refreshed after every step, so a loop reading fields must test the result
        ' first.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function


    ''' <summary>Searches for the first CISTS row according to the current key<SPAN lang=EN-US/> 
    '''          property set.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.  </param>
    '''<returns>Returns true if a row was found. Returns false if no such row was found.</returns>
    '''<remarks>If the record is locked and can not be retrieved from the data files, the 
    '''          operation would return false. In no-wait locking mode use GetLastError to 
    '''          determine if the record was not found in the data file or if the record was locked.</remarks>
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTS.FindFirst

        Dim q As Boolean

        q = oBtrieveFile.FindFirst(LockType)
        ' oRow is refreshed unconditionally, as in the other searches.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function


    ''' <summary>Searches for a CISTS row equal to or before the value being searched for 
    '''          according to the key<SPAN lang=EN-US/> property value. If a CISTS row is not found 
    '''          equal to the value being searched for, the previous CISTS row will be returned.</summary>
    '''<param name="LockType">Value of the  enumeration that instructs the  whether to attempt 
    '''          to lock the record during the retrieval. By default, the data file is opened by 
    '''          the  in autolock mode. However, if the  is in no-wait locking mode or manual 
    '''          locking mode, the locking parameters will be used when this option is specified.</param>
    '''<returns>Returns true if a row was found. Returns false if no such row was found.</returns>
    '''<remarks>If the record is locked and can not be retrieved from the data files, the 
    '''          operation would return false. In no-wait locking mode use GetLastError to 
    '''          determine if the record was not found in the data file or if the record was locked.</remarks>
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTS.FindNearest
        Dim q As Boolean

        q = oBtrieveFile.FindNearest(LockType)
        ' The result is whatever the file object reports, and oRow is replaced either way.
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
    Public Function Update() As Boolean Implements IMTACISTS.Update
        ' No row is handed over with SetRow here, unlike the insert path, and oRow is not
        ' reassigned afterwards. The update works from what the file object already holds.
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
    Public Function Insert() As Boolean Implements IMTACISTS.Insert
        ' Insert is InsertFromSimilarTable applied to this object itself, so the values
        ' written are those set through this object's properties.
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
    Public Function InsertFromSimilarTable(ByVal Table As MTACISTS) As Boolean Implements IMTACISTS.InsertFromSimilarTable
        Dim q As Boolean

        ' Table must not be Nothing, because its oRow is read before the file is touched.
        ' SetRow must come before Insert, since Insert takes no row argument.
        oBtrieveFile.SetRow(Table.oRow.Clone)
        q = oBtrieveFile.Insert
        ' Only this object's oRow is replaced, even when the insert failed. When Table is
        ' another instance, its row is not reassigned by this method.
        oRow = oBtrieveFile.GetDefault

        Return q
    End Function

    ''' <summary>Deletes the entire contents of a file. THERE IS NO RECOVERY.</summary>
    '''<returns>Returns true if successful.</returns>
    Public Function Zap() As Boolean Implements IMTACISTS.Zap
        ' No confirmation, open-mode check or transaction is applied at this level. The call
        ' goes straight to the file object.
        Return oBtrieveFile.Zap
    End Function

#End Region

End Class
