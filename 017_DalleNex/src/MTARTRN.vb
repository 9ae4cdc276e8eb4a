Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the MTARTRN table. The properties read and write the current record in mClass, and
''' database calls go through mFile.
''' </summary>
Public Class MTARTRN
    Implements IMTARTRN

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTARTRN

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTARTRNFile

    ' Properties
    Public Property lUniqueID() As Integer Implements IMTARTRN.lUniqueID
        Get
            ' Reads go to whichever record object mClass references at the moment. The
            ' constructor, every Find method and InsertFromSimilarTable reassign mClass from
            ' mFile.ClassBuffer(), so this returns the value from the buffer taken most recently.
            lUniqueID = Me.mClass.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            ' The setter writes only into mClass. The table itself is changed only through Update
            ' or Insert.
            Me.mClass.lUniqueID = Value
        End Set
    End Property
    Public Property iLine() As Short Implements IMTARTRN.iLine
        Get
            iLine = Me.mClass.iLine
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iLine = Value
        End Set
    End Property
    Public Property lNLAcct() As Integer Implements IMTARTRN.lNLAcct
        Get
            lNLAcct = Me.mClass.lNLAcct
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lNLAcct = Value
        End Set
    End Property
    Public Property sNLDept() As String Implements IMTARTRN.sNLDept
        Get
            sNLDept = Me.mClass.sNLDept
        End Get
        Set(ByVal Value As String)
            Me.mClass.sNLDept = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTARTRN.sDesc
        Get
            sDesc = Me.mClass.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDesc = Value
        End Set
    End Property
    ''' <summary>
    ''' MarshalAs Currency makes COM callers see this Decimal as an OLE Currency value. That value
    ''' is an 8-byte integer scaled by 10,000, so 12.5 travels as 125000 and at most four decimal
    ''' places are carried.
    ''' </summary>
    Public Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTARTRN.cAmt
        Get
            cAmt = Me.mClass.cAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cAmt = Value
        End Set
    End Property

    ''' <summary>
    ''' mFile must be created first because mClass is taken from its buffer. Swapping these two
    ''' lines would call ClassBuffer on Nothing.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTARTRNFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTARTRN.RecordLengthIsValid
        ' True only when the file object's Length equals the RecordLength reported by the record
        ' class. For example, a file length of 60 against a record length of 62 gives False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTARTRN.GetLastError
        ' The Boolean database calls return no error code, so call this after a False result to
        ' read the file object's status.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTARTRN Implements IMTARTRN.Clone
        ' New builds its own MTARTRNFile and takes its own buffer from it, so the clone never
        ' shares this instance's file object.
        Dim NewTable As New MTARTRN
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTARTRN.CRC
        ' The CRC is computed from mClass, so property values set since the last read or write are
        ' included in it.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTARTRN.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTARTRN.Count
        Get
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTARTRN.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTARTRN.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTARTRN.Open
        ' All four arguments pass unchanged to the file object, with the optional ones defaulting
        ' as declared in this signature.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTARTRN.Close
        Close = Me.mFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lUniqueID As Integer, ByVal iLine As Short) Implements IMTARTRN.SearchByKey0
        ' This does not reassign mClass; only the constructor, the Find methods and
        ' InsertFromSimilarTable do that.
        Me.mFile.SearchByKey0(lUniqueID, iLine)
    End Sub
    Public Sub SearchByUniqueIDLine(ByVal lUniqueID As Integer, ByVal iLine As Short) Implements IMTARTRN.SearchByUniqueIDLine
        ' Makes the same call as SearchByKey0, under a name that lists the key fields lUniqueID
        ' and iLine in their argument order.
        Me.mFile.SearchByKey0(lUniqueID, iLine)
    End Sub
    Public Sub PopulateKey0() Implements IMTARTRN.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARTRN.FindLessOrEqual
        ' mClass is reassigned whether the result is True or False. After a failed find, the
        ' properties therefore read whatever buffer mFile holds at that point.
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARTRN.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARTRN.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARTRN.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARTRN.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARTRN.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARTRN.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARTRN.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTARTRN.Update
        ' No record is passed in. The file object writes from its own buffer, the one mClass was
        ' last taken from.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTARTRN.Insert
        ' Passing Me sends a plain insert down the same path as an insert copied from another
        ' instance.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTARTRN) As Boolean Implements IMTARTRN.InsertFromSimilarTable
        ' The file object receives Table.mClass.Clone rather than Table.mClass itself. The
        ' parameter is the concrete MTARTRN type because that type exposes the Friend field
        ' mClass.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' Re-reading the buffer after the insert points the properties at the record object the
        ' file object holds once the insert has run.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTARTRN.Zap
        ' The result comes straight from the file object, and mClass is not refreshed here.
        Zap = Me.mFile.Zap()
    End Function
End Class
