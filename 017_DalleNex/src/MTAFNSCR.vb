' Exposes one table record through the IMTAFNSCR interface, built the same way as the MTAFIXED
' wrapper. Column properties read and write a field object, and all file operations go to a
' business object. Only one key is offered: a compound of the sName and iLine values. Each Find
' and each insert replaces the field object, so read properties after the call that positions a
' record, and set them only after any navigation and before Insert.
Imports System.Runtime.InteropServices
Public Class MTAFNSCR
    Implements IMTAFNSCR

    'local variable declarations
    Dim mvarBusObj As DalleNex.clsMTAFNSCR
    ''' <summary>
    ''' Declared Friend so that Clone and InsertFromSimilarTable can reach another instance's field
    ''' object. Because it is replaced after finds and inserts, do not keep references to it.
    ''' </summary>
    Friend mvarDBDataObject As DalleNex.DBMTAFNSCR

#Region " Class Methods "
    ''' <summary>
    ''' The business object must exist before the field object can be taken from it. Any exception
    ''' from either step is rethrown, so no instance is produced on failure.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Try
            mvarBusObj = New DalleNex.clsMTAFNSCR
            mvarDBDataObject = mvarBusObj.CreateFieldsCollection

        Catch mvarError As Exception
            Throw mvarError
        End Try
    End Sub
#End Region

#Region " Table Column Properties "
    ''' <summary>
    ''' Every property reads or writes the field object directly, with no checks. Together with
    ''' iLine, sName makes up key 0.
    ''' </summary>
    Public Property sName() As String Implements IMTAFNSCR.sName
        Get
            sName = mvarDBDataObject.sName
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sName = (Value)
        End Set
    End Property

    ''' <summary>
    ''' Short limits the line number to -32,768 through 32,767. A caller converting a larger Integer
    ''' such as 40,000 gets an overflow before this setter runs.
    ''' </summary>
    Public Property iLine() As Short Implements IMTAFNSCR.iLine
        Get
            iLine = mvarDBDataObject.iLine
        End Get

        Set(ByVal Value As Short)
            mvarDBDataObject.iLine = (Value)
        End Set
    End Property

    Public Property sOp() As String Implements IMTAFNSCR.sOp
        Get
            sOp = mvarDBDataObject.sOp
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sOp = (Value)
        End Set
    End Property

    Public Property sVarName() As String Implements IMTAFNSCR.sVarName
        Get
            sVarName = mvarDBDataObject.sVarName
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sVarName = (Value)
        End Set
    End Property

    Public Property sPrtDet() As String Implements IMTAFNSCR.sPrtDet
        Get
            sPrtDet = mvarDBDataObject.sPrtDet
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sPrtDet = (Value)
        End Set
    End Property

    Public Property sPrtCurr() As String Implements IMTAFNSCR.sPrtCurr
        Get
            sPrtCurr = mvarDBDataObject.sPrtCurr
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sPrtCurr = (Value)
        End Set
    End Property

    ''' <summary>
    ''' Also a Short, with the same range limit as iLine.
    ''' </summary>
    Public Property iLoc() As Short Implements IMTAFNSCR.iLoc
        Get
            iLoc = mvarDBDataObject.iLoc
        End Get

        Set(ByVal Value As Short)
            mvarDBDataObject.iLoc = (Value)
        End Set
    End Property

    Public Property sOp1() As String Implements IMTAFNSCR.sOp1
        Get
            sOp1 = mvarDBDataObject.sOp1
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sOp1 = (Value)
        End Set
    End Property

    Public Property sOp2() As String Implements IMTAFNSCR.sOp2
        Get
            sOp2 = mvarDBDataObject.sOp2
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sOp2 = (Value)
        End Set
    End Property

    Public Property sCalcOp() As String Implements IMTAFNSCR.sCalcOp
        Get
            sCalcOp = mvarDBDataObject.sCalcOp
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sCalcOp = (Value)
        End Set
    End Property

    Public Property sPercentBase() As String Implements IMTAFNSCR.sPercentBase
        Get
            sPercentBase = mvarDBDataObject.sPercentBase
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sPercentBase = (Value)
        End Set
    End Property

    Public Property sDC() As String Implements IMTAFNSCR.sDC
        Get
            sDC = mvarDBDataObject.sDC
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sDC = (Value)
        End Set
    End Property

    Public Property sDesc() As String Implements IMTAFNSCR.sDesc
        Get
            sDesc = mvarDBDataObject.sDesc
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sDesc = (Value)
        End Set
    End Property

    Public Property sAccFilter() As String Implements IMTAFNSCR.sAccFilter
        Get
            sAccFilter = mvarDBDataObject.sAccFilter
        End Get

        Set(ByVal Value As String)
            mvarDBDataObject.sAccFilter = (Value)
        End Set
    End Property

#End Region

#Region " Class Methods "
    'wrappers for class methods
    Public Function RecordLengthIsValid() As Boolean Implements IMTAFNSCR.RecordLengthIsValid
        Dim mReturnValue As Boolean
        ' True only when the business object's record length matches the total length the field
        ' object reports. For example, 120 against 118 gives False, showing that the layout and
        ' the file disagree.
        mReturnValue = mvarBusObj.Length = mvarDBDataObject.GetFieldsLen
        Return mReturnValue
    End Function

    Public Function GetLastError() As Integer Implements IMTAFNSCR.GetLastError
        Dim mReturnValue As Integer
        mReturnValue = mvarBusObj.GetLastError()
        Return mReturnValue
    End Function

    Public Function Clone() As IMTAFNSCR Implements IMTAFNSCR.Clone
        ' The clone is fully constructed with its own business object.
        Dim mReturnValue As MTAFNSCR = New MTAFNSCR
        ' Only the field buffer contents are copied into the clone, so it carries the column
        ' values and nothing else from this instance.
        mReturnValue.mvarDBDataObject.FieldsBuffer.CopyFrom(mvarDBDataObject.FieldsBuffer)
        Return mReturnValue
    End Function

    Public Function CRC() As Integer Implements IMTAFNSCR.CRC
        Dim mReturnValue As Integer
        ' Taken from the field object, so it covers values set through the properties since the
        ' last find or insert.
        mReturnValue = mvarDBDataObject.GetCRC
        Return mReturnValue
    End Function

    Public ReadOnly Property TableName() As String Implements IMTAFNSCR.TableName
        Get
            Return mvarBusObj.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTAFNSCR.Count
        Get
            Return mvarBusObj.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTAFNSCR.Length
        Get
            Return mvarBusObj.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTAFNSCR.ReIndex
        Dim mReturnValue As Boolean
        mReturnValue = mvarBusObj.ReIndex()
        Return mReturnValue
    End Function

    ''' <summary>
    ''' The defaults are an empty file name, Normal mode and no transaction, all passed unchanged.
    ''' The field object is kept, so values set before Open survive it.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAFNSCR.Open
        Dim mReturnValue As Boolean
        mReturnValue = mvarBusObj.Open(DataPath, FileName, OpenMode, TrxID)
        Return mReturnValue
    End Function

    Public Function Close() As Boolean Implements IMTAFNSCR.Close
        Return mvarBusObj.Close()
    End Function

    ''' <summary>
    ''' Both parts of the compound key must be supplied. SearchByNameLine calls the same business
    ''' method, so the two forms can be used interchangeably.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sName As String, ByVal iLine As Short) Implements IMTAFNSCR.SearchByKey0
        mvarBusObj.SearchByKey0(sName, iLine)
    End Sub

    Public Sub SearchByNameLine(ByVal sName As String, ByVal iLine As Short) Implements IMTAFNSCR.SearchByNameLine
        mvarBusObj.SearchByKey0(sName, iLine)
    End Sub

    ''' <summary>
    ''' Takes no argument and leaves the field object untouched.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAFNSCR.PopulateKey0
        mvarBusObj.PopulateKey0()
    End Sub

    ''' <summary>
    ''' Each Find forwards its lock type, which defaults to none, and returns the business object's
    ''' result. Check that result before reading the properties.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFNSCR.FindLessOrEqual
        Dim mReturnValue As Boolean
        mReturnValue = mvarBusObj.FindLessOrEqual(LockType)
        ' Replaced whether or not the find succeeded, so values set before the call are no longer
        ' visible through this instance.
        mvarDBDataObject = mvarBusObj.CreateFieldsCollection
        Return mReturnValue
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFNSCR.FindLessThan
        Dim mReturnValue As Boolean
        mReturnValue = mvarBusObj.FindLessThan(LockType)
        mvarDBDataObject = mvarBusObj.CreateFieldsCollection
        Return mReturnValue
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFNSCR.FindLast
        Dim mReturnValue As Boolean
        mReturnValue = mvarBusObj.FindLast(LockType)
        mvarDBDataObject = mvarBusObj.CreateFieldsCollection
        Return mReturnValue
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFNSCR.FindPrevious
        Dim mReturnValue As Boolean
        mReturnValue = mvarBusObj.FindPrevious(LockType)
        mvarDBDataObject = mvarBusObj.CreateFieldsCollection
        Return mReturnValue
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFNSCR.FindExact
        Dim mReturnValue As Boolean
        mReturnValue = mvarBusObj.FindExact(LockType)
        mvarDBDataObject = mvarBusObj.CreateFieldsCollection
        Return mReturnValue
    End Function

    ''' <summary>
    ''' Step through records with FindFirst and then FindNext until False, reading the properties
    ''' after each call because each call swaps the field object.
    ''' </summary>
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFNSCR.FindNext
        Dim mReturnValue As Boolean
        mReturnValue = mvarBusObj.FindNext(LockType)
        mvarDBDataObject = mvarBusObj.CreateFieldsCollection
        Return mReturnValue
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFNSCR.FindFirst
        Dim mReturnValue As Boolean
        mReturnValue = mvarBusObj.FindFirst(LockType)
        mvarDBDataObject = mvarBusObj.CreateFieldsCollection
        Return mReturnValue
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFNSCR.FindNearest
        Dim mReturnValue As Boolean
        mReturnValue = mvarBusObj.FindNearest(LockType)
        mvarDBDataObject = mvarBusObj.CreateFieldsCollection
        Return mReturnValue
    End Function

    ''' <summary>
    ''' Does not replace the field object, unlike the Find methods and Insert.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAFNSCR.Update
        Return mvarBusObj.Update()
    End Function

    Public Function Insert() As Boolean Implements IMTAFNSCR.Insert
        Dim mReturnValue As Boolean
        ' Uses this instance as its own source, so Insert and InsertFromSimilarTable follow one
        ' path.
        mReturnValue = InsertFromSimilarTable(Me)
        Return mReturnValue
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTAFNSCR) As Boolean Implements IMTAFNSCR.InsertFromSimilarTable
        Dim mReturnValue As Boolean
        ' Table must not be Nothing. The business object receives the result of the source field
        ' object's Clone call.
        mvarBusObj.SetFieldsCollection(Table.mvarDBDataObject.Clone())
        mReturnValue = mvarBusObj.Insert()
        ' Replaced after the insert whether or not it succeeded, so properties then show what the
        ' business object hands back.
        mvarDBDataObject = mvarBusObj.CreateFieldsCollection
        Return mReturnValue
    End Function

    ''' <summary>
    ''' Forwarded unchanged. The field object is left as it was.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAFNSCR.Zap
        Return mvarBusObj.Zap()
    End Function

#End Region
End Class
