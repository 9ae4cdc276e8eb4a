' Describes the same row fields as IMTATRN without any table operations. Clone returns another
' IMTATRNRecord, so copying a row never produces a table handle.
Imports System.Runtime.InteropServices

Public Interface IMTATRNRecord


	Property lUniqueID() As Integer
	Property sSource() As String
	Property sType() As String
	Property sSubType() As String
	Property sCode() As String
	Property lNLAcct() As Integer
	Property sNLDept() As String
	Property dBatchDate() As Integer
	Property lBatch() As Integer
	Property iLinum() As Short
	Property sFlag1() As String
	Property sFlag2() As String
	Property cAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cRBal() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property sTrxRef() As String
	Property sDesc() As String
	Property sCompleted() As String
	Property sWho() As String
	Property dInvDate() As Integer
	Property lOrdNum() As Integer
	Property sGMV() As String
	Property dChgDate() As Integer
	Property sNoPmtAlloc() As String
	Property sReconciled() As String
	Property sBankRef() As String
    Property iSeq() As Short
    Property iMajVer() As Short
    Property iMinVer() As Short
    Property sProdVer() As String
    Property sProjectCode() As String

    Property dLstODueIntChg() As Integer
    Property dDueDate() As Integer
    ''' <summary>
    ''' The foreign-currency amount and its running balance use Currency marshaling, which keeps
    ''' four decimal places.
    ''' </summary>
    Property cFCAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property cFCRBal() As <MarshalAs(UnmanagedType.Currency)> Decimal
    Property sFCCode() As String
    Property dblFCRate() As Double

    Function Clone() As IMTATRNRecord

End Interface
