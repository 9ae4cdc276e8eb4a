Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the MTAREC table. The properties read and write the current record in mClass, and database
''' calls go through mFile.
''' </summary>
Public Class MTAREC
    Implements IMTAREC

    ' Private class for holding currently selected record from database
    Friend mClass As clsMTAREC

    ' Local Btrieve file object for maintaining database connection
    Private mFile As MTARECFile

    ' Properties
    Public Property sSource() As String Implements IMTAREC.sSource
        Get
            ' Each property reads mClass at the moment of the call. Once a Find method replaces
            ' mClass with the file's buffer, this returns the new record's value. sSource is the
            ' first field of both keys: in key 0 it comes before sRefCode, and in key 1 before
            ' sRefCode and iLine.
            sSource = Me.mClass.sSource
        End Get
        Set(ByVal Value As String)
            ' Setting a property changes only the record in memory. The table changes only when
            ' Update or Insert runs.
            Me.mClass.sSource = Value
        End Set
    End Property
    Public Property sRefCode() As String Implements IMTAREC.sRefCode
        Get
            ' sRefCode is the second field of both key 0 and key 1, so records with the same
            ' sSource sort by it next.
            sRefCode = Me.mClass.sRefCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sRefCode = Value
        End Set
    End Property
    ''' <summary>
    ''' iLine is a Short, so its range is -32768 to 32767. It is the third and last field of key 1,
    ''' after sSource and sRefCode.
    ''' </summary>
    Public Property iLine() As Short Implements IMTAREC.iLine
        Get
            iLine = Me.mClass.iLine
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iLine = Value
        End Set
    End Property
    Public Property sCode() As String Implements IMTAREC.sCode
        Get
            sCode = Me.mClass.sCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCode = Value
        End Set
    End Property
    ''' <summary>
    ''' lNLAcct is an Integer and appears in neither search key.
    ''' </summary>
    Public Property lNLAcct() As Integer Implements IMTAREC.lNLAcct
        Get
            lNLAcct = Me.mClass.lNLAcct
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.lNLAcct = Value
        End Set
    End Property
    Public Property sNLDept() As String Implements IMTAREC.sNLDept
        Get
            sNLDept = Me.mClass.sNLDept
        End Get
        Set(ByVal Value As String)
            Me.mClass.sNLDept = Value
        End Set
    End Property
    Public Property sSubType() As String Implements IMTAREC.sSubType
        Get
            sSubType = Me.mClass.sSubType
        End Get
        Set(ByVal Value As String)
            Me.mClass.sSubType = Value
        End Set
    End Property
    ''' <summary>
    ''' dLastPost is held as an Integer and is not part of any key used here.
    ''' </summary>
    Public Property dLastPost() As Integer Implements IMTAREC.dLastPost
        Get
            dLastPost = Me.mClass.dLastPost
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dLastPost = Value
        End Set
    End Property
    ''' <summary>
    ''' The MarshalAs attribute on the return value makes COM callers see this Decimal as an OLE
    ''' Currency, which has four decimal places. cCost, cServAmt and cVATAmt carry the same
    ''' attribute.
    ''' </summary>
    Public Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAREC.cAmt
        Get
            cAmt = Me.mClass.cAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cAmt = Value
        End Set
    End Property
    Public Property cCost() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAREC.cCost
        Get
            cCost = Me.mClass.cCost
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cCost = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTAREC.sDesc
        Get
            sDesc = Me.mClass.sDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sDesc = Value
        End Set
    End Property
    ''' <summary>
    ''' x is passed straight to mClass.cVATAmt with no range check here, so the valid indexes are
    ''' whatever mClass allows.
    ''' </summary>
    Public Property cVATAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAREC.cVATAmt
        Get
            cVATAmt = Me.mClass.cVATAmt(x)
        End Get
        Set(ByVal Value As Decimal)
            ' The setter uses the same x as the getter and writes Value at that index of
            ' mClass.cVATAmt.
            Me.mClass.cVATAmt(x) = Value
        End Set
    End Property
    Public Property dChgDate() As Integer Implements IMTAREC.dChgDate
        Get
            dChgDate = Me.mClass.dChgDate
        End Get
        Set(ByVal Value As Integer)
            Me.mClass.dChgDate = Value
        End Set
    End Property
    ''' <summary>
    ''' iTimesPost is a Short, like iLine, iPeriod and iHeadLines, so the same -32768 to 32767 range
    ''' applies.
    ''' </summary>
    Public Property iTimesPost() As Short Implements IMTAREC.iTimesPost
        Get
            iTimesPost = Me.mClass.iTimesPost
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iTimesPost = Value
        End Set
    End Property
    Public Property sWho() As String Implements IMTAREC.sWho
        Get
            sWho = Me.mClass.sWho
        End Get
        Set(ByVal Value As String)
            Me.mClass.sWho = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTAREC.sType
        Get
            sType = Me.mClass.sType
        End Get
        Set(ByVal Value As String)
            Me.mClass.sType = Value
        End Set
    End Property
    ''' <summary>
    ''' iPeriod is a Short and sPerName is a separate String. This class does not keep the two in
    ''' step.
    ''' </summary>
    Public Property iPeriod() As Short Implements IMTAREC.iPeriod
        Get
            iPeriod = Me.mClass.iPeriod
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iPeriod = Value
        End Set
    End Property
    Public Property sPerName() As String Implements IMTAREC.sPerName
        Get
            sPerName = Me.mClass.sPerName
        End Get
        Set(ByVal Value As String)
            Me.mClass.sPerName = Value
        End Set
    End Property
    Public Property sHENX() As String Implements IMTAREC.sHENX
        Get
            sHENX = Me.mClass.sHENX
        End Get
        Set(ByVal Value As String)
            Me.mClass.sHENX = Value
        End Set
    End Property
    Public Property sVATInput() As String Implements IMTAREC.sVATInput
        Get
            sVATInput = Me.mClass.sVATInput
        End Get
        Set(ByVal Value As String)
            Me.mClass.sVATInput = Value
        End Set
    End Property
    Public Property sCountry() As String Implements IMTAREC.sCountry
        Get
            sCountry = Me.mClass.sCountry
        End Get
        Set(ByVal Value As String)
            Me.mClass.sCountry = Value
        End Set
    End Property
    Public Property sVATNum() As String Implements IMTAREC.sVATNum
        Get
            sVATNum = Me.mClass.sVATNum
        End Get
        Set(ByVal Value As String)
            Me.mClass.sVATNum = Value
        End Set
    End Property
    Public Property sTrxRef() As String Implements IMTAREC.sTrxRef
        Get
            sTrxRef = Me.mClass.sTrxRef
        End Get
        Set(ByVal Value As String)
            Me.mClass.sTrxRef = Value
        End Set
    End Property
    Public Property iHeadLines() As Short Implements IMTAREC.iHeadLines
        Get
            iHeadLines = Me.mClass.iHeadLines
        End Get
        Set(ByVal Value As Short)
            Me.mClass.iHeadLines = Value
        End Set
    End Property
    Public Property sReconciled() As String Implements IMTAREC.sReconciled
        Get
            sReconciled = Me.mClass.sReconciled
        End Get
        Set(ByVal Value As String)
            Me.mClass.sReconciled = Value
        End Set
    End Property
    Public Property sHeaderDesc() As String Implements IMTAREC.sHeaderDesc
        Get
            sHeaderDesc = Me.mClass.sHeaderDesc
        End Get
        Set(ByVal Value As String)
            Me.mClass.sHeaderDesc = Value
        End Set
    End Property
    ''' <summary>
    ''' The property passes straight through to mClass, like the others.
    ''' </summary>
    Public Property sByteAlign() As String Implements IMTAREC.sByteAlign
        Get
            sByteAlign = Me.mClass.sByteAlign
        End Get
        Set(ByVal Value As String)
            Me.mClass.sByteAlign = Value
        End Set
    End Property
    ''' <summary>
    ''' cServAmt is marshalled as Currency, like cAmt and cCost.
    ''' </summary>
    Public Property cServAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal Implements IMTAREC.cServAmt
        Get
            cServAmt = Me.mClass.cServAmt
        End Get
        Set(ByVal Value As Decimal)
            Me.mClass.cServAmt = Value
        End Set
    End Property
    Public Property sTagCode() As String Implements IMTAREC.sTagCode
        Get
            sTagCode = Me.mClass.sTagCode
        End Get
        Set(ByVal Value As String)
            Me.mClass.sTagCode = Value
        End Set
    End Property

    ''' <summary>
    ''' mFile must be created before ClassBuffer is called on it, hence this order. Because mClass
    ''' comes from the file object and not from Open, properties can be set on a new MTAREC before
    ''' any file is opened.
    ''' </summary>
    Public Sub New()
        Me.mFile = New MTARECFile
        Me.mClass = Me.mFile.ClassBuffer()
    End Sub

    Public Function RecordLengthIsValid() As Boolean Implements IMTAREC.RecordLengthIsValid
        ' The result is True only when mFile.Length equals mClass.RecordLength. For example, a
        ' file length of 300 against a RecordLength of 296 gives False.
        RecordLengthIsValid = (Me.mFile.Length = Me.mClass.RecordLength)
    End Function

    Public Function GetLastError() As Integer Implements IMTAREC.GetLastError
        ' The Search subs return nothing, and the other database calls return only a Boolean, so a
        ' numeric error code is read from here.
        GetLastError = Me.mFile.GetLastError()
    End Function

    Public Function Clone() As IMTAREC Implements IMTAREC.Clone
        ' The constructor gives the copy its own MTARECFile, separate from this object's.
        Dim NewTable As New MTAREC
        ' Only the record buffer is copied; the clone's own file object is not opened.
        NewTable.mClass.ClassBuffer.CopyFrom(Me.mClass.ClassBuffer)
        ' The copy is returned as IMTAREC. Passing it to InsertFromSimilarTable needs a cast back
        ' to MTAREC, because that method takes the concrete class.
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IMTAREC.CRC
        ' The CRC is based on the current mClass, so it includes property changes that Update has
        ' not yet saved.
        CRC = Me.mClass.CalculateRecordCRC
    End Function

    ' Database Functions
    ReadOnly Property TableName() As String Implements IMTAREC.TableName
        Get
            TableName = Me.mFile.TableName
        End Get
    End Property
    ReadOnly Property Count() As Integer Implements IMTAREC.Count
        Get
            ' Count, Length and TableName all come from mFile and do not depend on the record in
            ' mClass.
            Count = Me.mFile.Count
        End Get
    End Property
    ReadOnly Property Length() As Integer Implements IMTAREC.Length
        Get
            Length = Me.mFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAREC.ReIndex
        ReIndex = Me.mFile.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, _
    Optional ByVal FileName As String = "", _
    Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
    Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTAREC.Open
        ' The arguments, defaults included, are passed through unchanged. Any checking of DataPath
        ' or FileName is left to mFile.Open.
        Open = Me.mFile.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAREC.Close
        Close = Me.mFile.Close
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchBySourceRefCode both call mFile.SearchByKey0 with the same two
    ''' values. Neither returns anything or reassigns mClass.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sSource As String, ByVal sRefCode As String) Implements IMTAREC.SearchByKey0
        Me.mFile.SearchByKey0(sSource, sRefCode)
    End Sub
    Public Sub SearchBySourceRefCode(ByVal sSource As String, ByVal sRefCode As String) Implements IMTAREC.SearchBySourceRefCode
        Me.mFile.SearchByKey0(sSource, sRefCode)
    End Sub
    ''' <summary>
    ''' PopulateKey0 passes no arguments and returns nothing. It leaves mClass as it is.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAREC.PopulateKey0
        Me.mFile.PopulateKey0()
    End Sub
    ''' <summary>
    ''' Key 1 takes the two key 0 fields and adds iLine after them. Give the arguments in that
    ''' order.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sSource As String, ByVal sRefCode As String, ByVal iLine As Short) Implements IMTAREC.SearchByKey1
        Me.mFile.SearchByKey1(sSource, sRefCode, iLine)
    End Sub
    ''' <summary>
    ''' This method takes its name from the key fields and calls mFile.SearchByKey1, the same as
    ''' SearchByKey1.
    ''' </summary>
    Public Sub SearchBySourceRefCodeLine(ByVal sSource As String, ByVal sRefCode As String, ByVal iLine As Short) Implements IMTAREC.SearchBySourceRefCodeLine
        Me.mFile.SearchByKey1(sSource, sRefCode, iLine)
    End Sub
    Public Sub PopulateKey1() Implements IMTAREC.PopulateKey1
        Me.mFile.PopulateKey1()
    End Sub

    ''' <summary>
    ''' Each Find method asks mFile to move with LockType, then takes mClass again from
    ''' mFile.ClassBuffer so the properties show the buffer after the move. The reassignment happens
    ''' even when the result is False, so read the properties only after checking it.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAREC.FindLessOrEqual
        FindLessOrEqual = Me.mFile.FindLessOrEqual(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAREC.FindLessThan
        FindLessThan = Me.mFile.FindLessThan(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAREC.FindLast
        FindLast = Me.mFile.FindLast(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAREC.FindPrevious
        FindPrevious = Me.mFile.FindPrevious(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    ''' <summary>
    ''' FindExact follows the same pattern as the other Find methods; only the mFile call is
    ''' different.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAREC.FindExact
        FindExact = Me.mFile.FindExact(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAREC.FindNext
        FindNext = Me.mFile.FindNext(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAREC.FindFirst
        FindFirst = Me.mFile.FindFirst(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAREC.FindNearest
        FindNearest = Me.mFile.FindNearest(LockType)
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Update() As Boolean Implements IMTAREC.Update
        ' Update does not reassign mClass, unlike the Find methods and InsertFromSimilarTable.
        Update = Me.mFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAREC.Insert
        ' Passing Me makes this object both the source and the target: its own mClass is cloned
        ' into mFile and then inserted.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAREC) As Boolean Implements IMTAREC.InsertFromSimilarTable
        ' Table.mClass can be reached here because mClass is declared Friend. mFile's buffer is
        ' set to a clone of it, not to Table's own mClass object.
        Me.mFile.SetClassBuffer(Table.mClass.Clone)
        InsertFromSimilarTable = Me.mFile.Insert
        ' After the insert, mClass is taken from mFile again, so this object reflects the file's
        ' buffer even when Table was a different MTAREC.
        Me.mClass = Me.mFile.ClassBuffer()
    End Function
    Public Function Zap() As Boolean Implements IMTAREC.Zap
        ' Zap is not followed by any reassignment of mClass.
        Zap = Me.mFile.Zap()
    End Function
End Class
