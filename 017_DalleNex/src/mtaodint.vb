''' <summary>
''' A Class to manage the table mtaodint.dat.
''' </summary>
Public Class MTAODINT
    Implements IMTAODINT

    ''' <summary>
    ''' Handler owned by this instance only. It carries the open state, position, count and last
    ''' error.
    ''' </summary>
    Private mvBTI As BTI_MTAODINT_HANDLER
    ''' <summary>
    ''' Buffer behind the five properties. It is reassigned from the handler after construction,
    ''' after each Find and after each insert. It is Friend for Clone and InsertFromSimilarTable
    ''' across instances.
    ''' </summary>
    Friend myfields As IMTAODINTFields

    Public Sub New()
        Try
            ' Must exist before its buffer is read. Failures are rethrown, so no instance is
            ' handed back without a handler.
            mvBTI = New BTI_MTAODINT_HANDLER
            ' Makes the properties usable before any file is opened.
            myfields = mvBTI.GetCurrent
        Catch uex As System.Exception
            Throw uex
        End Try
    End Sub

    ''' <summary>
    ''' The value of the field dEffectiveDate.
    ''' </summary>
    ''' <value>An Int32 (Long)</value>
    ''' <returns>An Int32 (Long)</returns>
    Public Property dEffectiveDate() As Integer Implements IMTAODINT.dEffectiveDate
        Get
            ' A date held as an Integer, not as a Date. Callers convert it themselves, and the
            ' same Integer is key 0.
            Return myfields.dEffectiveDate
        End Get
        Set(value As Integer)
            myfields.dEffectiveDate = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field sngBaseRate.
    ''' </summary>
    ''' <value>A Single (Float)</value>
    ''' <returns>A Single (Float)</returns>
    Public Property sngBaseRate() As Single Implements IMTAODINT.sngBaseRate
        Get
            ' A Single holds about seven significant digits, so a rate such as 4.123456789 is
            ' stored rounded to about 4.123457.
            Return myfields.sngBaseRate
        End Get
        Set(value As Single)
            myfields.sngBaseRate = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field sngAddRate.
    ''' </summary>
    ''' <value>A Single (Float)</value>
    ''' <returns>A Single (Float)</returns>
    Public Property sngAddRate() As Single Implements IMTAODINT.sngAddRate
        Get
            Return myfields.sngAddRate
        End Get
        Set(value As Single)
            myfields.sngAddRate = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field dChgDate.
    ''' </summary>
    ''' <value>An Int32 (Long)</value>
    ''' <returns>An Int32 (Long)</returns>
    Public Property dChgDate() As Integer Implements IMTAODINT.dChgDate
        Get
            ' Another Integer date, outside the key. Nothing here sets it automatically when other
            ' fields change.
            Return myfields.dChgDate
        End Get
        Set(value As Integer)
            myfields.dChgDate = value
        End Set
    End Property
    ''' <summary>
    ''' The value of the field sChgWho.
    ''' </summary>
    ''' <value>A String</value>
    ''' <returns>A String</returns>
    Public Property sChgWho() As String Implements IMTAODINT.sChgWho
        Get
            Return myfields.sChgWho
        End Get
        Set(value As String)
            myfields.sChgWho = value
        End Set
    End Property

    Public Function RecordLengthIsValid() As Boolean Implements IMTAODINT.RecordLengthIsValid
        ' True when the handler's record length equals the layout's field length. For example, 40
        ' against 40 gives True, and 40 against 36 gives False.
        Dim result As Boolean = (mvBTI.Length = myfields.GetFieldsLength)
        Return result
    End Function

    Public Function GetLastError() As Integer Implements IMTAODINT.GetLastError
        ' Reports the code from the handler's latest call, so read it straight after a False
        ' result.
        Dim result As Integer = mvBTI.GetLastError
        Return result
    End Function

    Public Function Clone() As IMTAODINT Implements IMTAODINT.Clone
        Dim result As New MTAODINT
        ' The copy has a new, unopened handler, and only the field contents are copied via mvPB.
        result.myfields.mvPB.CloneFrom(myfields.mvPB)
        Return result
    End Function

    Public Function CRC() As Integer Implements IMTAODINT.CRC
        Return myfields.CRC
    End Function

    Public ReadOnly Property TableName() As String Implements IMTAODINT.TableName
        Get
            Return mvBTI.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTAODINT.Count
        Get
            Return mvBTI.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTAODINT.Length
        Get
            Return mvBTI.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTAODINT.ReIndex
        Dim result As Boolean = mvBTI.ReIndex()
        Return result
    End Function

    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.[Normal], Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAODINT.Open
        Return mvBTI.Open(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTAODINT.Close
        Return mvBTI.Close
    End Function

    Public Sub SearchByKey0(ByVal dEffectiveDate As Integer) Implements IMTAODINT.SearchByKey0
        ' The only key is the Integer effective date, passed to the handler unchanged. myfields is
        ' not reloaded until a Find call.
        mvBTI.SearchByKey0(dEffectiveDate)
    End Sub

    Public Sub SearchByEffectiveDate(ByVal dEffectiveDate As Integer) Implements IMTAODINT.SearchByEffectiveDate
        ' Alias for SearchByKey0, making the identical call.
        mvBTI.SearchByKey0(dEffectiveDate)
    End Sub

    Public Sub PopulateKey0() Implements IMTAODINT.PopulateKey0
        ' No arguments are passed, and myfields is untouched.
        mvBTI.PopulateKey0()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAODINT.FindLessOrEqual
        ' Every Find method searches with the chosen lock, then reloads myfields even on failure.
        ' Check the Boolean before reading any rate or date.
        Dim result As Boolean = mvBTI.FindLessOrEqual(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAODINT.FindLessThan
        Dim result As Boolean = mvBTI.FindLessThan(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAODINT.FindLast
        Dim result As Boolean = mvBTI.FindLast(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAODINT.FindPrevious
        Dim result As Boolean = mvBTI.FindPrevious(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAODINT.FindExact
        Dim result As Boolean = mvBTI.FindExact(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAODINT.FindNext
        Dim result As Boolean = mvBTI.FindNext(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAODINT.FindFirst
        Dim result As Boolean = mvBTI.FindFirst(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAODINT.FindNearest
        Dim result As Boolean = mvBTI.FindNearest(LockType)
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function Update() As Boolean Implements IMTAODINT.Update
        ' Returns the handler's result. myfields is not reassigned.
        Return mvBTI.Update()
    End Function

    Public Function Insert() As Boolean Implements IMTAODINT.Insert
        ' Passes Me so that both insert paths stay identical.
        Dim result As Boolean = InsertFromSimilarTable(Me)
        Return result
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTAODINT) As Boolean Implements IMTAODINT.InsertFromSimilarTable
        ' A clone of the source's fields, not its buffer object, becomes the handler's current
        ' record. The row is inserted through this instance's handler even if Table is another
        ' instance.
        mvBTI.SetCurrent(Table.myfields.Clone)
        Dim result As Boolean = mvBTI.Insert()
        ' Reloaded so that later reads use the handler's current buffer.
        myfields = mvBTI.GetCurrent
        Return result
    End Function

    Public Function Zap() As Boolean Implements IMTAODINT.Zap
        ' Forwarded straight to the handler with no guard.
        Return mvBTI.Zap()
    End Function

End Class
