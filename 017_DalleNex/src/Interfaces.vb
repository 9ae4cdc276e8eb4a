Imports System.Runtime.InteropServices

''' <summary>
''' An interface for the DalleNex.MTAPDELRecord object.
''' </summary>
''' <remarks>
''' Implement this interface in an object to
''' create an abstraction of the MTAPDEL Record.
''' </remarks>
Public Interface IMTAPDELRecord
    ''' <summary>
    ''' Property relating to the MTAPDEL.DCode field
    ''' </summary>
    Property sDCode() As String
    ''' <summary>
    ''' Property relating to the MTAPDEL.SuppCode field
    ''' </summary>
    Property sSuppCode() As String
    ''' <summary>
    ''' Property relating to the MTAPDEL.Name field
    ''' </summary>
    Property sName() As String
    ''' <summary>
    ''' Property relating to the MTAPDEL.Postcode field
    ''' </summary>
    Property sPostcode() As String
    ''' <summary>
    ''' Property relating to the MTAPDEL.Country field
    ''' </summary>
    Property sCountry() As String
    ''' <summary>
    ''' Property relating to the MTAPDEL.Contact field
    ''' </summary>
    Property sContact() As String
    ''' <summary>
    ''' Property relating to the MTAPDEL.Email field
    ''' </summary>
    Property sEmail() As String
    ''' <summary>
    ''' Property relating to the MTAPDEL.tel field
    ''' </summary>
    Property stel() As String
    ''' <summary>
    ''' Property relating to the MTAPDEL.Fax field
    ''' </summary>
    Property sFax() As String
    ''' <summary>
    ''' Property relating to the MTAPDEL.ECCode field
    ''' </summary>
    Property sECCode() As String
    ''' <summary>
    ''' Property relating to the MTAPDEL.FirstUsed field
    ''' </summary>
    Property dFirstUsed() As Integer
    ''' <summary>
    ''' Property relating to the MTAPDEL.LastUsed field
    ''' </summary>
    Property dLastUsed() As Integer
    ''' <summary>
    ''' Property relating to the MTAPDEL.TimesUsed field
    ''' </summary>
    Property lTimesUsed() As Integer
    ''' <summary>
    ''' Property relating to the MTAPDEL.Type field
    ''' </summary>
    Property sType() As String
    ''' <summary>
    ''' Property relating to the MTAPDEL.ISDelTerms field
    ''' </summary>
    Property sISDelTerms() As String
    ''' <summary>
    ''' Property relating to the MTAPDEL.ISDelMode field
    ''' </summary>
    Property iISDelMode() As Short
    ''' <summary>
    ''' Property relating to the MTAPDEL.UniqueID field
    ''' </summary>
    Property lUniqueID() As Integer

    ''' <summary>
    ''' IMTAPDELRecord declares fields and Clone only. Nothing declared here reads or writes the
    ''' data file.
    ''' </summary>
    Function Clone() As IMTAPDELRecord

End Interface 'IMTAPDELRecord


''' <summary>
''' An interface for the DalleNex.MTAPLTOP data file.
''' </summary>
''' <remarks>
''' Implement this interface in an object to
''' create an abstraction of MTAPLTOP.
''' </remarks>
Public Interface IMTAPLTOP

    ''' <summary>
    ''' Property relating to the MTAPLTOP.PLCode field
    ''' </summary>
    Property sPLCode() As String
    ''' <summary>
    ''' Property relating to the MTAPLTOP.OSBal field
    ''' </summary>
    Property cOSBal() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPLTOP.YTDPurch field
    ''' </summary>
    Property cYTDPurch() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPLTOP.LifetimePurch field
    ''' </summary>
    Property cLifetimePurch() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPLTOP.Unused field
    ''' </summary>
    Property sUnused() As String

    ''' <summary>
    ''' Returns only True or False with no reason. Length is the size this object reports, and
    ''' GetLastError is the place for a code.
    ''' </summary>
    Function RecordLengthIsValid() As Boolean

    ''' <summary>
    ''' Every operation in this interface returns a Boolean or nothing. This is therefore the
    ''' only route to a numeric status after a failed Open, Close, ReIndex, Find, Update, Insert
    ''' or Zap.
    ''' </summary>
    Function GetLastError() As Integer

    ''' <summary>
    ''' Returns IMTAPLTOP rather than the concrete MTAPLTOP. A clone cannot be passed to
    ''' InsertFromSimilarTable without first being cast to MTAPLTOP.
    ''' </summary>
    Function Clone() As IMTAPLTOP

    ''' <summary>
    ''' Held in a signed 32-bit Integer, so a checksum with the top bit set reads as negative.
    ''' Compare checksums for equality only.
    ''' </summary>
    Function CRC() As Integer

    ''' <summary>
    ''' Read-only through the interface. The file name used when opening is passed separately,
    ''' as Open's FileName argument.
    ''' </summary>
    ReadOnly Property TableName() As String

    ''' <summary>
    ''' An Integer, so the largest count it can report is 2,147,483,647.
    ''' </summary>
    ReadOnly Property Count() As Integer

    ''' <summary>
    ''' Read-only Integer; the interface gives no way to change it.
    ''' </summary>
    ReadOnly Property Length() As Integer

    ''' <summary>
    ''' Boolean only; on False, the reason is available only through GetLastError.
    ''' </summary>
    Function ReIndex() As Boolean

    ''' <summary>
    ''' Default values of optional parameters are compiled into each calling assembly. Changing
    ''' the FileName, OpenMode or TrxID defaults here therefore reaches a caller only after that
    ''' caller is rebuilt. A caller that passes only DataPath opens with btrOpen.Normal and
    ''' eTrxIDs.eTrxNone.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As BTRCallOperators.btrOpen = BTRCallOperators.btrOpen.Normal, Optional ByVal TrxID As TASAPILib.eTrxIDs = TASAPILib.eTrxIDs.eTrxNone) As Boolean

    ''' <summary>
    ''' A failed close is reported only by this Boolean and GetLastError.
    ''' </summary>
    Function Close() As Boolean

    ''' <summary>
    ''' Find record given ordered key(s)
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPLTOP
    ''' Key 0, Segments 1
    ''' Number - Key Segment
    ''' 1 - sPLCode
    ''' </remarks>
    Sub SearchByKey0(ByVal sPLCode As String)

    ''' <summary>
    ''' Locate record using named index
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPLTOP
    ''' Named Index : PLCode
    ''' Key 0, Segments 1
    ''' Number - Key Segment
    ''' 1 - sPLCode
    ''' </remarks>
    Sub SearchByPLCode(ByVal sPLCode As String)

    ''' <summary>
    ''' Recalculate Key 0
    ''' (sPLCode) 
    ''' </summary>
    Sub PopulateKey0()

    ''' <summary>
    ''' Find record given ordered key(s)
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPLTOP
    ''' Key 1, Segments 1
    ''' Number - Key Segment
    ''' 1 - cOSBal
    ''' </remarks>
    Sub SearchByKey1(ByVal cOSBal As Decimal)

    ''' <summary>
    ''' Locate record using named index
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPLTOP
    ''' Named Index : OSBal
    ''' Key 1, Segments 1
    ''' Number - Key Segment
    ''' 1 - cOSBal
    ''' </remarks>
    Sub SearchByOSBal(ByVal cOSBal As Decimal)

    ''' <summary>
    ''' Recalculate Key 1
    ''' (cOSBal) 
    ''' </summary>
    Sub PopulateKey1()

    ''' <summary>
    ''' Find record given ordered key(s)
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPLTOP
    ''' Key 2, Segments 1
    ''' Number - Key Segment
    ''' 1 - cYTDPurch
    ''' </remarks>
    Sub SearchByKey2(ByVal cYTDPurch As Decimal)

    ''' <summary>
    ''' Locate record using named index
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPLTOP
    ''' Named Index : YTDPurch
    ''' Key 2, Segments 1
    ''' Number - Key Segment
    ''' 1 - cYTDPurch
    ''' </remarks>
    Sub SearchByYTDPurch(ByVal cYTDPurch As Decimal)

    ''' <summary>
    ''' Recalculate Key 2
    ''' (cYTDPurch) 
    ''' </summary>
    Sub PopulateKey2()

    ''' <summary>
    ''' Find record given ordered key(s)
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPLTOP
    ''' Key 3, Segments 1
    ''' Number - Key Segment
    ''' 1 - cLifetimePurch
    ''' </remarks>
    Sub SearchByKey3(ByVal cLifetimePurch As Decimal)

    ''' <summary>
    ''' Locate record using named index
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPLTOP
    ''' Named Index : LifetimePurch
    ''' Key 3, Segments 1
    ''' Number - Key Segment
    ''' 1 - cLifetimePurch
    ''' </remarks>
    Sub SearchByLifetimePurch(ByVal cLifetimePurch As Decimal)

    ''' <summary>
    ''' Recalculate Key 3
    ''' (cLifetimePurch) 
    ''' </summary>
    Sub PopulateKey3()

    ''' <summary>
    ''' Takes no key value, so the value to match must already be on the object. It is set by
    ''' SearchByKeyN, the matching named SearchBy call, or the field properties followed by
    ''' PopulateKeyN. Keys 1 to 3 are currency fields, marshalled under COM as OLE Currency: a
    ''' 64-bit integer scaled by 10,000. For example, 1234.5 travels as 12345000. The range
    ''' stops at about 922,337,203,685,477.5807, and a Decimal with more than four decimal
    ''' places has no exact Currency equivalent.
    ''' </summary>
    Function FindExact(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Like every Find here, it takes only LockType; the search value comes from state set
    ''' beforehand. Leaving LockType out uses btrLock.None.
    ''' </summary>
    Function FindLessOrEqual(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Only LockType is passed, so the key and its value must already be set on the object.
    ''' </summary>
    Function FindLessThan(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' LockType defaults to btrLock.None when omitted.
    ''' </summary>
    Function FindLast(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Each call takes its own LockType. A caller stepping through records under a lock must
    ''' pass it on every call, or the call falls back to btrLock.None.
    ''' </summary>
    Function FindPrevious(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' LockType applies to this call only. Stepping forward under a lock means passing the lock
    ''' type each time.
    ''' </summary>
    Function FindNext(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' LockType defaults to btrLock.None when omitted.
    ''' </summary>
    Function FindFirst(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Takes no key value, so whatever search value is set on the object is the one used.
    ''' </summary>
    Function FindNearest(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Returns only True or False. The cause of a failure comes from GetLastError.
    ''' </summary>
    Function Update() As Boolean

    ''' <summary>
    ''' Boolean result only; read GetLastError when it is False.
    ''' </summary>
    Function Insert() As Boolean

    ''' <summary>
    ''' Takes the concrete MTAPLTOP class, not IMTAPLTOP. Code written against the interface
    ''' cannot hand another implementation of IMTAPLTOP to this member.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAPLTOP) As Boolean

    ''' <summary>
    ''' Boolean result only. Check it, and GetLastError on False, before relying on the file
    ''' having been cleared.
    ''' </summary>
    Function Zap() As Boolean

End Interface 'IMTAPLTOP


''' <summary>
''' An interface for the DalleNex.MTAPLTOPRecord object.
''' </summary>
''' <remarks>
''' Implement this interface in an object to
''' create an abstraction of the MTAPLTOP Record.
''' </remarks>
Public Interface IMTAPLTOPRecord
    ''' <summary>
    ''' Property relating to the MTAPLTOP.PLCode field
    ''' </summary>
    Property sPLCode() As String
    ''' <summary>
    ''' Property relating to the MTAPLTOP.OSBal field
    ''' </summary>
    Property cOSBal() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPLTOP.YTDPurch field
    ''' </summary>
    Property cYTDPurch() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPLTOP.LifetimePurch field
    ''' </summary>
    Property cLifetimePurch() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPLTOP.Unused field
    ''' </summary>
    Property sUnused() As String

    ''' <summary>
    ''' IMTAPLTOPRecord repeats the five fields of IMTAPLTOP without inheriting from it, so the
    ''' two must be kept in step by hand. The clone is typed as the record interface and has no
    ''' Open, Find or Update of its own.
    ''' </summary>
    Function Clone() As IMTAPLTOPRecord

End Interface 'IMTAPLTOPRecord


''' <summary>
''' An interface for the DalleNex.MTAPMTRecord object.
''' </summary>
''' <remarks>
''' Implement this interface in an object to
''' create an abstraction of the MTAPMT Record.
''' </remarks>
Public Interface IMTAPMTRecord
    ''' <summary>
    ''' Property relating to the MTAPMT.Code field
    ''' </summary>
    Property sCode() As String
    ''' <summary>
    ''' Property relating to the MTAPMT.NLDept field
    ''' </summary>
    Property sNLDept() As String
    ''' <summary>
    ''' Property relating to the MTAPMT.Date field
    ''' </summary>
    Property dDate() As Integer
    ''' <summary>
    ''' Property relating to the MTAPMT.NLAcct field
    ''' </summary>
    Property lNLAcct() As Integer
    ''' <summary>
    ''' Property relating to the MTAPMT.Batch field
    ''' </summary>
    Property lBatch() As Integer
    ''' <summary>
    ''' Property relating to the MTAPMT.Line field
    ''' </summary>
    Property iLine() As Short
    ''' <summary>
    ''' Property relating to the MTAPMT.Type field
    ''' </summary>
    Property sType() As String
    ''' <summary>
    ''' Property relating to the MTAPMT.PRBal field
    ''' </summary>
    Property cPRBal() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.Allocto field
    ''' </summary>
    Property lAllocto() As Integer
    ''' <summary>
    ''' Property relating to the MTAPMT.TrxRef field
    ''' </summary>
    Property sTrxRef() As String
    ''' <summary>
    ''' Property relating to the MTAPMT.AllocAmt field
    ''' </summary>
    Property cAllocAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.DiscAmt field
    ''' </summary>
    Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.VATContent field
    ''' </summary>
    Property cVATContent() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.VATAppPerc field
    ''' </summary>
    Property sngVATAppPerc() As Single
    ''' <summary>
    ''' Property relating to the MTAPMT.IRBal field
    ''' </summary>
    Property cIRBal() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.DaysToPay field
    ''' </summary>
    Property lDaysToPay() As Integer
    ''' <summary>
    ''' Property relating to the MTAPMT.DInvDate field
    ''' </summary>
    Property dInvDate() As Integer
    ''' <summary>
    ''' Property relating to the MTAPMT.CISDeduction field
    ''' </summary>
    Property cCISDeduction() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.CISOtherTaxable field
    ''' </summary>
    Property cCISOtherTaxable() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.CISOtherNonTaxable field
    ''' </summary>
    Property cCISOtherNonTaxable() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.CISLabour field
    ''' </summary>
    Property cCISLabour() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.CISMaterials field
    ''' </summary>
    Property cCISMaterials() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.FCPmtRBal field
    ''' </summary>
    Property cFCPmtRBal() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.FCAllocDiscAmt field
    ''' </summary>
    Property cFCAllocDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.FCDiscAmt field
    ''' </summary>
    Property cFCDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.FCInvRBal field
    ''' </summary>
    Property cFCInvRBal() As <MarshalAs(UnmanagedType.Currency)> Decimal

    ''' <summary>
    ''' Typed as IMTAPMTRecord, so the copy exposes the 26 fields but none of the file
    ''' operations of IMTAPMT.
    ''' </summary>
    Function Clone() As IMTAPMTRecord

End Interface 'IMTAPMTRecord


''' <summary>
''' An interface for the DalleNex.MTAPMT data file.
''' </summary>
''' <remarks>
''' Implement this interface in an object to
''' create an abstraction of MTAPMT.
''' </remarks>
Public Interface IMTAPMT

    ''' <summary>
    ''' Property relating to the MTAPMT.Code field
    ''' </summary>
    Property sCode() As String
    ''' <summary>
    ''' Property relating to the MTAPMT.NLDept field
    ''' </summary>
    Property sNLDept() As String
    ''' <summary>
    ''' Property relating to the MTAPMT.Date field
    ''' </summary>
    Property dDate() As Integer
    ''' <summary>
    ''' Property relating to the MTAPMT.NLAcct field
    ''' </summary>
    Property lNLAcct() As Integer
    ''' <summary>
    ''' Property relating to the MTAPMT.Batch field
    ''' </summary>
    Property lBatch() As Integer
    ''' <summary>
    ''' Property relating to the MTAPMT.Line field
    ''' </summary>
    Property iLine() As Short
    ''' <summary>
    ''' Property relating to the MTAPMT.Type field
    ''' </summary>
    Property sType() As String
    ''' <summary>
    ''' Property relating to the MTAPMT.PRBal field
    ''' </summary>
    Property cPRBal() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.Allocto field
    ''' </summary>
    Property lAllocto() As Integer
    ''' <summary>
    ''' Property relating to the MTAPMT.TrxRef field
    ''' </summary>
    Property sTrxRef() As String
    ''' <summary>
    ''' Property relating to the MTAPMT.AllocAmt field
    ''' </summary>
    Property cAllocAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.DiscAmt field
    ''' </summary>
    Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.VATContent field
    ''' </summary>
    Property cVATContent() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.VATAppPerc field
    ''' </summary>
    Property sngVATAppPerc() As Single
    ''' <summary>
    ''' Property relating to the MTAPMT.IRBal field
    ''' </summary>
    Property cIRBal() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.DaysToPay field
    ''' </summary>
    Property lDaysToPay() As Integer
    ''' <summary>
    ''' Property relating to the MTAPMT.DInvDate field
    ''' </summary>
    Property dInvDate() As Integer
    ''' <summary>
    ''' Property relating to the MTAPMT.CISDeduction field
    ''' </summary>
    Property cCISDeduction() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.CISOtherTaxable field
    ''' </summary>
    Property cCISOtherTaxable() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.CISOtherNonTaxable field
    ''' </summary>
    Property cCISOtherNonTaxable() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.CISLabour field
    ''' </summary>
    Property cCISLabour() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.CISMaterials field
    ''' </summary>
    Property cCISMaterials() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.FCPmtRBal field
    ''' </summary>
    Property cFCPmtRBal() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.FCAllocDiscAmt field
    ''' </summary>
    Property cFCAllocDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.FCDiscAmt field
    ''' </summary>
    Property cFCDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPMT.FCInvRBal field
    ''' </summary>
    Property cFCInvRBal() As <MarshalAs(UnmanagedType.Currency)> Decimal

    ''' <summary>
    ''' Boolean only; use Length and GetLastError to look into a False result.
    ''' </summary>
    Function RecordLengthIsValid() As Boolean

    ''' <summary>
    ''' As in IMTAPLTOP, the Boolean results of Open, Find, Update, Insert and Zap carry no
    ''' reason. This Integer is the only status code the interface gives.
    ''' </summary>
    Function GetLastError() As Integer

    ''' <summary>
    ''' Returns IMTAPMT, not IMTAPMTRecord; the two interfaces are not interchangeable. They
    ''' declare the same 26 fields separately with no inheritance between them. A field added or
    ''' retyped in one has to be changed in the other by hand.
    ''' </summary>
    Function Clone() As IMTAPMT

    ''' <summary>
    ''' Signed 32-bit result; a value with the high bit set shows as negative, so compare for
    ''' equality rather than order.
    ''' </summary>
    Function CRC() As Integer

    ''' <summary>
    ''' Read-only; no member of this interface sets it.
    ''' </summary>
    ReadOnly Property TableName() As String

    ''' <summary>
    ''' Integer result, capped at 2,147,483,647.
    ''' </summary>
    ReadOnly Property Count() As Integer

    ''' <summary>
    ''' Read-only Integer.
    ''' </summary>
    ReadOnly Property Length() As Integer

    ''' <summary>
    ''' Boolean only; check GetLastError on False.
    ''' </summary>
    Function ReIndex() As Boolean

    ''' <summary>
    ''' The same optional-parameter rule applies: the defaults are baked into callers at compile
    ''' time. A caller passing only DataPath gets btrOpen.Normal and eTrxIDs.eTrxNone.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As BTRCallOperators.btrOpen = BTRCallOperators.btrOpen.Normal, Optional ByVal TrxID As TASAPILib.eTrxIDs = TASAPILib.eTrxIDs.eTrxNone) As Boolean

    ''' <summary>
    ''' Boolean only; check GetLastError on False.
    ''' </summary>
    Function Close() As Boolean

    ''' <summary>
    ''' Find record given ordered key(s)
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPMT
    ''' Key 0, Index 4, Segments 3
    ''' Number - Key Segment
    ''' 1 - lNLAcct
    ''' 2 - lBatch
    ''' 3 - iLine
    ''' </remarks>
    Sub SearchByKey0(ByVal lNLAcct As Integer, ByVal lBatch As Integer, ByVal iLine As Short)

    ''' <summary>
    ''' Locate record using named index
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPMT
    ''' Named Index : NLAcctBatchLine
    ''' Key 0, Index 4, Segments 3
    ''' Number - Key Segment
    ''' 1 - lNLAcct
    ''' 2 - lBatch
    ''' 3 - iLine
    ''' </remarks>
    Sub SearchByNLAcctBatchLine(ByVal lNLAcct As Integer, ByVal lBatch As Integer, ByVal iLine As Short)

    ''' <summary>
    ''' Recalculate Index 4 - Key 0
    ''' (lNLAcct, lBatch, iLine) 
    ''' </summary>
    ''' <remarks> 
    ''' This function should be used only after changing
    ''' the value of any properties that have been used
    ''' to create the index key.
    ''' Simply setting the values of the following properties
    ''' will update the final index key for a record:
    ''' 	1 - lNLAcct
    ''' 	2 - lBatch
    ''' 	3 - iLine
    ''' </remarks>
    Sub PopulateKey0()

    ''' <summary>
    ''' Find record given ordered key(s)
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPMT
    ''' Key 1, Index 1, Segments 1
    ''' Number - Key Segment
    ''' 1 - lBatch
    ''' </remarks>
    Sub SearchByKey1(ByVal lBatch As Integer)

    ''' <summary>
    ''' Locate record using named index
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPMT
    ''' Named Index : Batch
    ''' Key 1, Index 1, Segments 1
    ''' Number - Key Segment
    ''' 1 - lBatch
    ''' </remarks>
    Sub SearchByBatch(ByVal lBatch As Integer)

    ''' <summary>
    ''' Recalculate Index 1 - Key 1
    ''' (lBatch) 
    ''' </summary>
    ''' <remarks> 
    ''' This function should be used only after changing
    ''' the value of any properties that have been used
    ''' to create the index key.
    ''' Simply setting the values of the following properties
    ''' will update the final index key for a record:
    ''' 	1 - lBatch
    ''' </remarks>
    Sub PopulateKey1()

    ''' <summary>
    ''' Find record given ordered key(s)
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPMT
    ''' Key 2, Index 4, Segments 1
    ''' Number - Key Segment
    ''' 1 - lAllocto
    ''' </remarks>
    Sub SearchByKey2(ByVal lAllocto As Integer)

    ''' <summary>
    ''' Locate record using named index
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPMT
    ''' Named Index : Allocto
    ''' Key 2, Index 4, Segments 1
    ''' Number - Key Segment
    ''' 1 - lAllocto
    ''' </remarks>
    Sub SearchByAllocto(ByVal lAllocto As Integer)

    ''' <summary>
    ''' Recalculate Index 4 - Key 2
    ''' (lAllocto) 
    ''' </summary>
    ''' <remarks> 
    ''' This function should be used only after changing
    ''' the value of any properties that have been used
    ''' to create the index key.
    ''' Simply setting the values of the following properties
    ''' will update the final index key for a record:
    ''' 	1 - lAllocto
    ''' </remarks>
    Sub PopulateKey2()

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindExact(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindLessOrEqual(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindLessThan(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindLast(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindPrevious(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindNext(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindFirst(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindNearest(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Boolean result only; the reason for a False result is available only from GetLastError.
    ''' </summary>
    Function Update() As Boolean

    ''' <summary>
    ''' Key 0 is lNLAcct, lBatch and iLine, and iLine is a Short (-32,768 to 32,767). An Integer
    ''' line counter above 32,767 raises OverflowException when converted with CShort, before
    ''' Insert is ever reached.
    ''' </summary>
    Function Insert() As Boolean

    ''' <summary>
    ''' Takes the concrete MTAPMT class, so another implementation of IMTAPMT cannot be passed
    ''' in. This includes the object returned by Clone, which is typed IMTAPMT.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAPMT) As Boolean

    ''' <summary>
    ''' Boolean result only. Check it, and GetLastError on False, before relying on the file
    ''' having been cleared.
    ''' </summary>
    Function Zap() As Boolean

End Interface 'IMTAPMT


''' <summary>
''' An interface for the DalleNex.MTAPOHD data file.
''' </summary>
''' <remarks>
''' Implement this interface in an object to
''' create an abstraction of MTAPOHD.
''' </remarks>
Public Interface IMTAPOHD

    ''' <summary>
    ''' Property relating to the MTAPOHD.Code field
    ''' </summary>
    Property sCode() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.Status field
    ''' </summary>
    Property sStatus() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.Complete field
    ''' </summary>
    Property sComplete() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.ByteAlign1 field
    ''' </summary>
    Property sByteAlign1() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.PONum field
    ''' </summary>
    Property lPONum() As Integer
    ''' <summary>
    ''' Property relating to the MTAPOHD.PODate field
    ''' </summary>
    Property dPODate() As Integer
    ''' <summary>
    ''' Property relating to the MTAPOHD.LstInv field
    ''' </summary>
    Property dLstInv() As Integer
    ''' <summary>
    ''' Property relating to the MTAPOHD.ExpRecDate field
    ''' </summary>
    Property dExpRecDate() As Integer
    ''' <summary>
    ''' Property relating to the MTAPOHD.SupName field
    ''' </summary>
    Property sSupName() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.SupPostCode field
    ''' </summary>
    Property sSupPostCode() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.SupCountry field
    ''' </summary>
    Property sSupCountry() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.SupEmail field
    ''' </summary>
    Property sSupEmail() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.SupContact field
    ''' </summary>
    Property sSupContact() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.SupECCode field
    ''' </summary>
    Property sSupECCode() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.ShpCode field
    ''' </summary>
    Property sShpCode() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.ShpName field
    ''' </summary>
    Property sShpName() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.ShpAddr field
    ''' </summary>
    Property sShpAddr(ByVal x As Integer) As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.ShpPostCode field
    ''' </summary>
    Property sShpPostCode() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.ShpCountry field
    ''' </summary>
    Property sShpCountry() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.ShpEmail field
    ''' </summary>
    Property sShpEmail() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.ShpContact field
    ''' </summary>
    Property sShpContact() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.ShpECCode field
    ''' </summary>
    Property sShpECCode() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.Copies field
    ''' </summary>
    Property iCopies() As Short
    ''' <summary>
    ''' Property relating to the MTAPOHD.Desc field
    ''' </summary>
    Property sDesc() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.Suppord field
    ''' </summary>
    Property sSuppord() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.ShipVia field
    ''' </summary>
    Property sShipVia() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.VATType field
    ''' </summary>
    Property sVATType() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.DiscDays field
    ''' </summary>
    Property iDiscDays() As Short
    ''' <summary>
    ''' Property relating to the MTAPOHD.DiscPerc field
    ''' </summary>
    Property sngDiscPerc() As Single
    ''' <summary>
    ''' Property relating to the MTAPOHD.InvDate field
    ''' </summary>
    Property dInvDate() As Integer
    ''' <summary>
    ''' Property relating to the MTAPOHD.InvNum field
    ''' </summary>
    Property sInvNum() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.InvDiscPerc field
    ''' </summary>
    Property sngInvDiscPerc() As Single
    ''' <summary>
    ''' Property relating to the MTAPOHD.InvDiscDays field
    ''' </summary>
    Property iInvDiscDays() As Short
    ''' <summary>
    ''' Property relating to the MTAPOHD.ISDelMode field
    ''' </summary>
    Property iISDelMode() As Short
    ''' <summary>
    ''' Property relating to the MTAPOHD.ISDelTerms field
    ''' </summary>
    Property sISDelTerms() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.Approved field
    ''' </summary>
    Property sApproved(ByVal x As Integer) As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.NetAmt field
    ''' </summary>
    Property cNetAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPOHD.VATAmt field
    ''' </summary>
    Property cVATAmt(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPOHD.DiscAmt field
    ''' </summary>
    Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPOHD.DiscAblAmt field
    ''' </summary>
    Property cDiscAblAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPOHD.DiscDue field
    ''' </summary>
    Property dDiscDue() As Integer
    ''' <summary>
    ''' Property relating to the MTAPOHD.CostCentre field
    ''' </summary>
    Property sCostCentre() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.GS field
    ''' </summary>
    Property sGS() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.ServAmt field
    ''' </summary>
    Property cServAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPOHD.BatchDate field
    ''' </summary>
    Property dBatchDate() As Integer
    ''' <summary>
    ''' Property relating to the MTAPOHD.Batch field
    ''' </summary>
    Property lBatch() As Integer
    ''' <summary>
    ''' Property relating to the MTAPOHD.InvComplete field
    ''' </summary>
    Property sInvComplete() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.UserComplete field
    ''' </summary>
    Property sUserComplete() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.OrderedBy field
    ''' </summary>
    Property sOrderedBy() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.ChgWho field
    ''' </summary>
    Property sChgWho() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.ChgDate field
    ''' </summary>
    Property dChgDate() As Integer
    ''' <summary>
    ''' Property relating to the MTAPOHD.EDIVersion field
    ''' </summary>
    Property lEDIVersion() As Integer
    ''' <summary>
    ''' Property relating to the MTAPOHD.OrdAmt field
    ''' </summary>
    Property cOrdAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPOHD.TagCode field
    ''' </summary>
    Property sTagCode() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.DropShipToCustomer field
    ''' </summary>
    Property sDropShipToCustomer() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.DropShipCustCode field
    ''' </summary>
    Property sDropShipCustCode() As String
    ''' <summary>
    ''' Property relating to the MTAPOHD.ExpPayDate field
    ''' </summary>
    Property dExpPayDate() As Integer
    ''' <summary>
    ''' Property relating to the MTAPOHD.Unused field
    ''' </summary>
    Property sUnused() As String

    ''' <summary>
    ''' Boolean only; Length is the size this object reports.
    ''' </summary>
    Function RecordLengthIsValid() As Boolean

    ''' <summary>
    ''' The Boolean results of the operations on this file carry no reason, so read this value
    ''' when one of them returns False.
    ''' </summary>
    Function GetLastError() As Integer

    ''' <summary>
    ''' Returns IMTAPOHD, so the copy has to be cast to MTAPOHD before InsertFromSimilarTable
    ''' will accept it.
    ''' </summary>
    Function Clone() As IMTAPOHD

    ''' <summary>
    ''' Signed 32-bit Integer; compare two results for equality, not by size.
    ''' </summary>
    Function CRC() As Integer

    ''' <summary>
    ''' Read-only; no member of this interface sets it.
    ''' </summary>
    ReadOnly Property TableName() As String

    ''' <summary>
    ''' Integer result, capped at 2,147,483,647.
    ''' </summary>
    ReadOnly Property Count() As Integer

    ''' <summary>
    ''' Read-only Integer.
    ''' </summary>
    ReadOnly Property Length() As Integer

    ''' <summary>
    ''' Boolean only; check GetLastError on False.
    ''' </summary>
    Function ReIndex() As Boolean

    ''' <summary>
    ''' The FileName, OpenMode and TrxID defaults are fixed in each caller when it is compiled.
    ''' Changing them here does not alter callers that are not rebuilt.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As BTRCallOperators.btrOpen = BTRCallOperators.btrOpen.Normal, Optional ByVal TrxID As TASAPILib.eTrxIDs = TASAPILib.eTrxIDs.eTrxNone) As Boolean

    ''' <summary>
    ''' Boolean only; check GetLastError on False.
    ''' </summary>
    Function Close() As Boolean

    ''' <summary>
    ''' Find record given ordered key(s)
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOHD
    ''' Key 0, Index 4, Segments 1
    ''' Number - Key Segment
    ''' 1 - sCode
    ''' </remarks>
    Sub SearchByKey0(ByVal sCode As String)

    ''' <summary>
    ''' Locate record using named index
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOHD
    ''' Named Index : Code
    ''' Key 0, Index 4, Segments 1
    ''' Number - Key Segment
    ''' 1 - sCode
    ''' </remarks>
    Sub SearchByCode(ByVal sCode As String)

    ''' <summary>
    ''' Recalculate Index 4 - Key 0
    ''' (sCode) 
    ''' </summary>
    ''' <remarks> 
    ''' This function should be used only after changing
    ''' the value of any properties that have been used
    ''' to create the index key.
    ''' Simply setting the values of the following properties
    ''' will update the final index key for a record:
    ''' 	1 - sCode
    ''' </remarks>
    Sub PopulateKey0()

    ''' <summary>
    ''' Find record given ordered key(s)
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOHD
    ''' Key 1, Index 0, Segments 2
    ''' Number - Key Segment
    ''' 1 - sCode
    ''' 2 - dPODate
    ''' </remarks>
    Sub SearchByKey1(ByVal sCode As String, ByVal dPODate As Integer)

    ''' <summary>
    ''' Locate record using named index
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOHD
    ''' Named Index : CodePODate
    ''' Key 1, Index 0, Segments 2
    ''' Number - Key Segment
    ''' 1 - sCode
    ''' 2 - dPODate
    ''' </remarks>
    Sub SearchByCodePODate(ByVal sCode As String, ByVal dPODate As Integer)

    ''' <summary>
    ''' Recalculate Index 0 - Key 1
    ''' (sCode, dPODate) 
    ''' </summary>
    ''' <remarks> 
    ''' This function should be used only after changing
    ''' the value of any properties that have been used
    ''' to create the index key.
    ''' Simply setting the values of the following properties
    ''' will update the final index key for a record:
    ''' 	1 - sCode
    ''' 	2 - dPODate
    ''' </remarks>
    Sub PopulateKey1()

    ''' <summary>
    ''' Find record given ordered key(s)
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOHD
    ''' Key 2, Index 0, Segments 2
    ''' Number - Key Segment
    ''' 1 - sStatus
    ''' 2 - lPONum
    ''' </remarks>
    Sub SearchByKey2(ByVal sStatus As String, ByVal lPONum As Integer)

    ''' <summary>
    ''' Locate record using named index
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOHD
    ''' Named Index : StatusPONum
    ''' Key 2, Index 0, Segments 2
    ''' Number - Key Segment
    ''' 1 - sStatus
    ''' 2 - lPONum
    ''' </remarks>
    Sub SearchByStatusPONum(ByVal sStatus As String, ByVal lPONum As Integer)

    ''' <summary>
    ''' Recalculate Index 0 - Key 2
    ''' (sStatus, lPONum) 
    ''' </summary>
    ''' <remarks> 
    ''' This function should be used only after changing
    ''' the value of any properties that have been used
    ''' to create the index key.
    ''' Simply setting the values of the following properties
    ''' will update the final index key for a record:
    ''' 	1 - sStatus
    ''' 	2 - lPONum
    ''' </remarks>
    Sub PopulateKey2()

    ''' <summary>
    ''' Find record given ordered key(s)
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOHD
    ''' Key 3, Index 0, Segments 1
    ''' Number - Key Segment
    ''' 1 - lPONum
    ''' </remarks>
    Sub SearchByKey3(ByVal lPONum As Integer)

    ''' <summary>
    ''' Locate record using named index
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOHD
    ''' Named Index : PONum
    ''' Key 3, Index 0, Segments 1
    ''' Number - Key Segment
    ''' 1 - lPONum
    ''' </remarks>
    Sub SearchByPONum(ByVal lPONum As Integer)

    ''' <summary>
    ''' Recalculate Index 0 - Key 3
    ''' (lPONum) 
    ''' </summary>
    ''' <remarks> 
    ''' This function should be used only after changing
    ''' the value of any properties that have been used
    ''' to create the index key.
    ''' Simply setting the values of the following properties
    ''' will update the final index key for a record:
    ''' 	1 - lPONum
    ''' </remarks>
    Sub PopulateKey3()

    ''' <summary>
    ''' Find record given ordered key(s)
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOHD
    ''' Key 4, Index 1, Segments 1
    ''' Number - Key Segment
    ''' 1 - dPODate
    ''' </remarks>
    Sub SearchByKey4(ByVal dPODate As Integer)

    ''' <summary>
    ''' Locate record using named index
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOHD
    ''' Named Index : PODate
    ''' Key 4, Index 1, Segments 1
    ''' Number - Key Segment
    ''' 1 - dPODate
    ''' </remarks>
    Sub SearchByPODate(ByVal dPODate As Integer)

    ''' <summary>
    ''' Recalculate Index 1 - Key 4
    ''' (dPODate) 
    ''' </summary>
    ''' <remarks> 
    ''' This function should be used only after changing
    ''' the value of any properties that have been used
    ''' to create the index key.
    ''' Simply setting the values of the following properties
    ''' will update the final index key for a record:
    ''' 	1 - dPODate
    ''' </remarks>
    Sub PopulateKey4()

    ''' <summary>
    ''' Find record given ordered key(s)
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOHD
    ''' Key 5, Index 2, Segments 1
    ''' Number - Key Segment
    ''' 1 - sOrderedBy
    ''' </remarks>
    Sub SearchByKey5(ByVal sOrderedBy As String)

    ''' <summary>
    ''' Locate record using named index
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOHD
    ''' Named Index : OrderedBy
    ''' Key 5, Index 2, Segments 1
    ''' Number - Key Segment
    ''' 1 - sOrderedBy
    ''' </remarks>
    Sub SearchByOrderedBy(ByVal sOrderedBy As String)

    ''' <summary>
    ''' Recalculate Index 2 - Key 5
    ''' (sOrderedBy) 
    ''' </summary>
    ''' <remarks> 
    ''' This function should be used only after changing
    ''' the value of any properties that have been used
    ''' to create the index key.
    ''' Simply setting the values of the following properties
    ''' will update the final index key for a record:
    ''' 	1 - sOrderedBy
    ''' </remarks>
    Sub PopulateKey5()

    ''' <summary>
    ''' Find record given ordered key(s)
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOHD
    ''' Key 6, Index 3, Segments 2
    ''' Number - Key Segment
    ''' 1 - sCode
    ''' 2 - lPONum
    ''' </remarks>
    Sub SearchByKey6(ByVal sCode As String, ByVal lPONum As Integer)

    ''' <summary>
    ''' Locate record using named index
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOHD
    ''' Named Index : CodePONum
    ''' Key 6, Index 3, Segments 2
    ''' Number - Key Segment
    ''' 1 - sCode
    ''' 2 - lPONum
    ''' </remarks>
    Sub SearchByCodePONum(ByVal sCode As String, ByVal lPONum As Integer)

    ''' <summary>
    ''' Recalculate Index 3 - Key 6
    ''' (sCode, lPONum) 
    ''' </summary>
    ''' <remarks> 
    ''' This function should be used only after changing
    ''' the value of any properties that have been used
    ''' to create the index key.
    ''' Simply setting the values of the following properties
    ''' will update the final index key for a record:
    ''' 	1 - sCode
    ''' 	2 - lPONum
    ''' </remarks>
    Sub PopulateKey6()

    ''' <summary>
    ''' Find record given ordered key(s)
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOHD
    ''' Key 7, Index 3, Segments 2
    ''' Number - Key Segment
    ''' 1 - sSuppord
    ''' 2 - lPONum
    ''' </remarks>
    Sub SearchByKey7(ByVal sSuppord As String, ByVal lPONum As Integer)

    ''' <summary>
    ''' Locate record using named index
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOHD
    ''' Named Index : SuppordPONum
    ''' Key 7, Index 3, Segments 2
    ''' Number - Key Segment
    ''' 1 - sSuppord
    ''' 2 - lPONum
    ''' </remarks>
    Sub SearchBySuppordPONum(ByVal sSuppord As String, ByVal lPONum As Integer)

    ''' <summary>
    ''' Recalculate Index 3 - Key 7
    ''' (sSuppord, lPONum) 
    ''' </summary>
    ''' <remarks> 
    ''' This function should be used only after changing
    ''' the value of any properties that have been used
    ''' to create the index key.
    ''' Simply setting the values of the following properties
    ''' will update the final index key for a record:
    ''' 	1 - sSuppord
    ''' 	2 - lPONum
    ''' </remarks>
    Sub PopulateKey7()

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindExact(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindLessOrEqual(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindLessThan(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindLast(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindPrevious(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindNext(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindFirst(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindNearest(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' sCode is a segment of keys 0, 1 and 6, and lPONum of keys 2, 3, 6 and 7. Changing either
    ''' field changes the record's place under several keys at once.
    ''' </summary>
    Function Update() As Boolean

    ''' <summary>
    ''' Boolean result only. With eight keys on this file, GetLastError is the only place to
    ''' learn why an insert was refused.
    ''' </summary>
    Function Insert() As Boolean

    ''' <summary>
    ''' Takes the concrete MTAPOHD class. The IMTAPOHD returned by Clone has to be cast to
    ''' MTAPOHD before it can be passed here.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAPOHD) As Boolean

    ''' <summary>
    ''' Boolean result only; read GetLastError on False.
    ''' </summary>
    Function Zap() As Boolean

End Interface


''' <summary>
''' An interface for the DalleNex.MTAPOBD data file.
''' </summary>
''' <remarks>
''' Implement this interface in an object to
''' create an abstraction of MTAPOBD.
''' </remarks>
Public Interface IMTAPOBD

    ''' <summary>
    ''' Property relating to the MTAPOBD.PONum field
    ''' </summary>
    Property lPONum() As Integer
    ''' <summary>
    ''' Property relating to the MTAPOBD.Line field
    ''' </summary>
    Property iLine() As Short
    ''' <summary>
    ''' Property relating to the MTAPOBD.PCode field
    ''' </summary>
    Property sPCode() As String
    ''' <summary>
    ''' Property relating to the MTAPOBD.ANACode field
    ''' </summary>
    Property sANACode() As String
    ''' <summary>
    ''' Property relating to the MTAPOBD.SuppPCode field
    ''' </summary>
    Property sSuppPCode() As String
    ''' <summary>
    ''' Property relating to the MTAPOBD.PODate field
    ''' </summary>
    Property dPODate() As Integer
    ''' <summary>
    ''' Property relating to the MTAPOBD.OrdQty field
    ''' </summary>
    Property sngOrdQty() As Single
    ''' <summary>
    ''' Property relating to the MTAPOBD.UnitPrice field
    ''' </summary>
    Property cUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPOBD.GrWeight field
    ''' </summary>
    Property sngGrWeight() As Single
    ''' <summary>
    ''' Property relating to the MTAPOBD.DiscPerc field
    ''' </summary>
    Property sngDiscPerc() As Single
    ''' <summary>
    ''' Property relating to the MTAPOBD.DiscAmt field
    ''' </summary>
    Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPOBD.DefVATRate field
    ''' </summary>
    Property iDefVATRate() As Short
    ''' <summary>
    ''' Property relating to the MTAPOBD.VATRate field
    ''' </summary>
    Property iVATRate() As Short
    ''' <summary>
    ''' Property relating to the MTAPOBD.NetAmt field
    ''' </summary>
    Property cNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPOBD.VATAmt field
    ''' </summary>
    Property cVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPOBD.Desc field
    ''' </summary>
    Property sDesc() As String
    ''' <summary>
    ''' Property relating to the MTAPOBD.BOQty field
    ''' </summary>
    Property sngBOQty() As Single
    ''' <summary>
    ''' Property relating to the MTAPOBD.RecQty field
    ''' </summary>
    Property sngRecQty() As Single
    ''' <summary>
    ''' Property relating to the MTAPOBD.InvQty field
    ''' </summary>
    Property sngInvQty() As Single
    ''' <summary>
    ''' Property relating to the MTAPOBD.RecdTDQty field
    ''' </summary>
    Property sngRecdTDQty() As Single
    ''' <summary>
    ''' Property relating to the MTAPOBD.InvdTDQty field
    ''' </summary>
    Property sngInvdTDQty() As Single
    ''' <summary>
    ''' Property relating to the MTAPOBD.InvPPU field
    ''' </summary>
    Property cInvPPU() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPOBD.Status field
    ''' </summary>
    Property sStatus() As String
    ''' <summary>
    ''' Property relating to the MTAPOBD.Complete field
    ''' </summary>
    Property sComplete() As String
    ''' <summary>
    ''' Property relating to the MTAPOBD.CostCentre field
    ''' </summary>
    Property sCostCentre() As String
    ''' <summary>
    ''' Property relating to the MTAPOBD.ISCommCode field
    ''' </summary>
    Property sISCommCode() As String
    ''' <summary>
    ''' Property relating to the MTAPOBD.Origin field
    ''' </summary>
    Property sOrigin() As String
    ''' <summary>
    ''' Property relating to the MTAPOBD.GMV field
    ''' </summary>
    Property sGMV() As String
    ''' <summary>
    ''' Property relating to the MTAPOBD.IntraKey field
    ''' </summary>
    Property lIntraKey() As Integer
    ''' <summary>
    ''' Property relating to the MTAPOBD.ExpRecDate field
    ''' </summary>
    Property dExpRecDate() As Integer
    ''' <summary>
    ''' Property relating to the MTAPOBD.RevRecDate field
    ''' </summary>
    Property dRevRecDate() As Integer
    ''' <summary>
    ''' Property relating to the MTAPOBD.InvNet field
    ''' </summary>
    Property cInvNet() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPOBD.UnitsClear field
    ''' </summary>
    Property sngUnitsClear() As Single
    ''' <summary>
    ''' Property relating to the MTAPOBD.Unused field
    ''' </summary>
    Property sUnused() As String

    ''' <summary>
    ''' Boolean only; no detail comes back with a False result.
    ''' </summary>
    Function RecordLengthIsValid() As Boolean

    ''' <summary>
    ''' The only numeric status this interface gives; every other operation reports only True or
    ''' False.
    ''' </summary>
    Function GetLastError() As Integer

    ''' <summary>
    ''' Returns IMTAPOBD, not IMTAPOBDRecord. The two interfaces declare the same 34 fields
    ''' separately and neither inherits the other. Any field change has to be made in both.
    ''' </summary>
    Function Clone() As IMTAPOBD

    ''' <summary>
    ''' Signed 32-bit Integer; equality is the only comparison that holds for a checksum shown
    ''' as negative.
    ''' </summary>
    Function CRC() As Integer

    ''' <summary>
    ''' Read-only; no member of this interface sets it.
    ''' </summary>
    ReadOnly Property TableName() As String

    ''' <summary>
    ''' Integer result, capped at 2,147,483,647.
    ''' </summary>
    ReadOnly Property Count() As Integer

    ''' <summary>
    ''' Read-only Integer.
    ''' </summary>
    ReadOnly Property Length() As Integer

    ''' <summary>
    ''' Boolean only; check GetLastError on False.
    ''' </summary>
    Function ReIndex() As Boolean

    ''' <summary>
    ''' Callers that omit the optional arguments keep the defaults they were compiled with:
    ''' btrOpen.Normal and eTrxIDs.eTrxNone.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As BTRCallOperators.btrOpen = BTRCallOperators.btrOpen.Normal, Optional ByVal TrxID As TASAPILib.eTrxIDs = TASAPILib.eTrxIDs.eTrxNone) As Boolean

    ''' <summary>
    ''' Boolean only; check GetLastError on False.
    ''' </summary>
    Function Close() As Boolean

    ''' <summary>
    ''' Find record given ordered key(s)
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOBD
    ''' Key 0, Index 2, Segments 1
    ''' Number - Key Segment
    ''' 1 - lPONum
    ''' </remarks>
    Sub SearchByKey0(ByVal lPONum As Integer)

    ''' <summary>
    ''' Locate record using named index
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOBD
    ''' Named Index : PONum
    ''' Key 0, Index 2, Segments 1
    ''' Number - Key Segment
    ''' 1 - lPONum
    ''' </remarks>
    Sub SearchByPONum(ByVal lPONum As Integer)

    ''' <summary>
    ''' Recalculate Index 2 - Key 0
    ''' (lPONum) 
    ''' </summary>
    ''' <remarks> 
    ''' This function should be used only after changing
    ''' the value of any properties that have been used
    ''' to create the index key.
    ''' Simply setting the values of the following properties
    ''' will update the final index key for a record:
    ''' 	1 - lPONum
    ''' </remarks>
    Sub PopulateKey0()

    ''' <summary>
    ''' Find record given ordered key(s)
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOBD
    ''' Key 1, Index 0, Segments 2
    ''' Number - Key Segment
    ''' 1 - lPONum
    ''' 2 - iLine
    ''' </remarks>
    Sub SearchByKey1(ByVal lPONum As Integer, ByVal iLine As Short)

    ''' <summary>
    ''' Locate record using named index
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOBD
    ''' Named Index : PONumLine
    ''' Key 1, Index 0, Segments 2
    ''' Number - Key Segment
    ''' 1 - lPONum
    ''' 2 - iLine
    ''' </remarks>
    Sub SearchByPONumLine(ByVal lPONum As Integer, ByVal iLine As Short)

    ''' <summary>
    ''' Recalculate Index 0 - Key 1
    ''' (lPONum, iLine) 
    ''' </summary>
    ''' <remarks> 
    ''' This function should be used only after changing
    ''' the value of any properties that have been used
    ''' to create the index key.
    ''' Simply setting the values of the following properties
    ''' will update the final index key for a record:
    ''' 	1 - lPONum
    ''' 	2 - iLine
    ''' </remarks>
    Sub PopulateKey1()

    ''' <summary>
    ''' Find record given ordered key(s)
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOBD
    ''' Key 2, Index 1, Segments 2
    ''' Number - Key Segment
    ''' 1 - sComplete
    ''' 2 - sPCode
    ''' </remarks>
    Sub SearchByKey2(ByVal sComplete As String, ByVal sPCode As String)

    ''' <summary>
    ''' Locate record using named index
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOBD
    ''' Named Index : CompletePCode
    ''' Key 2, Index 1, Segments 2
    ''' Number - Key Segment
    ''' 1 - sComplete
    ''' 2 - sPCode
    ''' </remarks>
    Sub SearchByCompletePCode(ByVal sComplete As String, ByVal sPCode As String)

    ''' <summary>
    ''' Recalculate Index 1 - Key 2
    ''' (sComplete, sPCode) 
    ''' </summary>
    ''' <remarks> 
    ''' This function should be used only after changing
    ''' the value of any properties that have been used
    ''' to create the index key.
    ''' Simply setting the values of the following properties
    ''' will update the final index key for a record:
    ''' 	1 - sComplete
    ''' 	2 - sPCode
    ''' </remarks>
    Sub PopulateKey2()

    ''' <summary>
    ''' Find record given ordered key(s)
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOBD
    ''' Key 3, Index 3, Segments 2
    ''' Number - Key Segment
    ''' 1 - sPCode
    ''' 2 - dPODate
    ''' </remarks>
    Sub SearchByKey3(ByVal sPCode As String, ByVal dPODate As Integer)

    ''' <summary>
    ''' Locate record using named index
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOBD
    ''' Named Index : PCodePODate
    ''' Key 3, Index 3, Segments 2
    ''' Number - Key Segment
    ''' 1 - sPCode
    ''' 2 - dPODate
    ''' </remarks>
    Sub SearchByPCodePODate(ByVal sPCode As String, ByVal dPODate As Integer)

    ''' <summary>
    ''' Recalculate Index 3 - Key 3
    ''' (sPCode, dPODate) 
    ''' </summary>
    ''' <remarks> 
    ''' This function should be used only after changing
    ''' the value of any properties that have been used
    ''' to create the index key.
    ''' Simply setting the values of the following properties
    ''' will update the final index key for a record:
    ''' 	1 - sPCode
    ''' 	2 - dPODate
    ''' </remarks>
    Sub PopulateKey3()

    ''' <summary>
    ''' Find record given ordered key(s)
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOBD
    ''' Key 4, Index 3, Segments 1
    ''' Number - Key Segment
    ''' 1 - sPCode
    ''' </remarks>
    Sub SearchByKey4(ByVal sPCode As String)

    ''' <summary>
    ''' Locate record using named index
    ''' </summary>
    ''' <remarks>  
    ''' DalleNex.MTAPOBD
    ''' Named Index : PCode
    ''' Key 4, Index 3, Segments 1
    ''' Number - Key Segment
    ''' 1 - sPCode
    ''' </remarks>
    Sub SearchByPCode(ByVal sPCode As String)

    ''' <summary>
    ''' Recalculate Index 3 - Key 4
    ''' (sPCode) 
    ''' </summary>
    ''' <remarks> 
    ''' This function should be used only after changing
    ''' the value of any properties that have been used
    ''' to create the index key.
    ''' Simply setting the values of the following properties
    ''' will update the final index key for a record:
    ''' 	1 - sPCode
    ''' </remarks>
    Sub PopulateKey4()

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindExact(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindLessOrEqual(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindLessThan(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindLast(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindPrevious(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindNext(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindFirst(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' Find record given without setting an index key
    ''' </summary>
    ''' <remarks> 
    ''' Note that subsequent FindNext and FindPrevious commands 
    ''' after a 'find first' or 'find last' will be invalid.
    ''' </remarks>
    Function FindNearest(Optional ByVal LockType As BTRCallOperators.btrLock = BTRCallOperators.btrLock.None) As Boolean

    ''' <summary>
    ''' The quantity fields of this file are Single, which holds about seven significant digits.
    ''' For example, 16,777,217 stored in a Single reads back as 16,777,216, and 0.1 has no
    ''' exact Single form. Compare quantities such as sngOrdQty and sngRecdTDQty with a
    ''' tolerance, not with =.
    ''' </summary>
    Function Update() As Boolean

    ''' <summary>
    ''' Key 1 is lPONum then iLine, and iLine is a Short. A line number past 32,767 cannot be
    ''' stored, and converting one from Integer raises OverflowException.
    ''' </summary>
    Function Insert() As Boolean

    ''' <summary>
    ''' Takes the concrete MTAPOBD class, not IMTAPOBD, so a clone typed as the interface needs
    ''' a cast to MTAPOBD first.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAPOBD) As Boolean

    ''' <summary>
    ''' Boolean result only; read GetLastError on False.
    ''' </summary>
    Function Zap() As Boolean

End Interface 'IMTAPOBD


''' <summary>
''' An interface for the DalleNex.MTAPOBDRecord object.
''' </summary>
''' <remarks>
''' Implement this interface in an object to
''' create an abstraction of the MTAPOBD Record.
''' </remarks>
Public Interface IMTAPOBDRecord
    ''' <summary>
    ''' Property relating to the MTAPOBD.PONum field
    ''' </summary>
    Property lPONum() As Integer
    ''' <summary>
    ''' Property relating to the MTAPOBD.Line field
    ''' </summary>
    Property iLine() As Short
    ''' <summary>
    ''' Property relating to the MTAPOBD.PCode field
    ''' </summary>
    Property sPCode() As String
    ''' <summary>
    ''' Property relating to the MTAPOBD.ANACode field
    ''' </summary>
    Property sANACode() As String
    ''' <summary>
    ''' Property relating to the MTAPOBD.SuppPCode field
    ''' </summary>
    Property sSuppPCode() As String
    ''' <summary>
    ''' Property relating to the MTAPOBD.PODate field
    ''' </summary>
    Property dPODate() As Integer
    ''' <summary>
    ''' Property relating to the MTAPOBD.OrdQty field
    ''' </summary>
    Property sngOrdQty() As Single
    ''' <summary>
    ''' Property relating to the MTAPOBD.UnitPrice field
    ''' </summary>
    Property cUnitPrice() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPOBD.GrWeight field
    ''' </summary>
    Property sngGrWeight() As Single
    ''' <summary>
    ''' Property relating to the MTAPOBD.DiscPerc field
    ''' </summary>
    Property sngDiscPerc() As Single
    ''' <summary>
    ''' Property relating to the MTAPOBD.DiscAmt field
    ''' </summary>
    Property cDiscAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPOBD.DefVATRate field
    ''' </summary>
    Property iDefVATRate() As Short
    ''' <summary>
    ''' Property relating to the MTAPOBD.VATRate field
    ''' </summary>
    Property iVATRate() As Short
    ''' <summary>
    ''' Property relating to the MTAPOBD.NetAmt field
    ''' </summary>
    Property cNetAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPOBD.VATAmt field
    ''' </summary>
    Property cVATAmt() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPOBD.Desc field
    ''' </summary>
    Property sDesc() As String
    ''' <summary>
    ''' Property relating to the MTAPOBD.BOQty field
    ''' </summary>
    Property sngBOQty() As Single
    ''' <summary>
    ''' Property relating to the MTAPOBD.RecQty field
    ''' </summary>
    Property sngRecQty() As Single
    ''' <summary>
    ''' Property relating to the MTAPOBD.InvQty field
    ''' </summary>
    Property sngInvQty() As Single
    ''' <summary>
    ''' Property relating to the MTAPOBD.RecdTDQty field
    ''' </summary>
    Property sngRecdTDQty() As Single
    ''' <summary>
    ''' Property relating to the MTAPOBD.InvdTDQty field
    ''' </summary>
    Property sngInvdTDQty() As Single
    ''' <summary>
    ''' Property relating to the MTAPOBD.InvPPU field
    ''' </summary>
    Property cInvPPU() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPOBD.Status field
    ''' </summary>
    Property sStatus() As String
    ''' <summary>
    ''' Property relating to the MTAPOBD.Complete field
    ''' </summary>
    Property sComplete() As String
    ''' <summary>
    ''' Property relating to the MTAPOBD.CostCentre field
    ''' </summary>
    Property sCostCentre() As String
    ''' <summary>
    ''' Property relating to the MTAPOBD.ISCommCode field
    ''' </summary>
    Property sISCommCode() As String
    ''' <summary>
    ''' Property relating to the MTAPOBD.Origin field
    ''' </summary>
    Property sOrigin() As String
    ''' <summary>
    ''' Property relating to the MTAPOBD.GMV field
    ''' </summary>
    Property sGMV() As String
    ''' <summary>
    ''' Property relating to the MTAPOBD.IntraKey field
    ''' </summary>
    Property lIntraKey() As Integer
    ''' <summary>
    ''' Property relating to the MTAPOBD.ExpRecDate field
    ''' </summary>
    Property dExpRecDate() As Integer
    ''' <summary>
    ''' Property relating to the MTAPOBD.RevRecDate field
    ''' </summary>
    Property dRevRecDate() As Integer
    ''' <summary>
    ''' Property relating to the MTAPOBD.InvNet field
    ''' </summary>
    Property cInvNet() As <MarshalAs(UnmanagedType.Currency)> Decimal
    ''' <summary>
    ''' Property relating to the MTAPOBD.UnitsClear field
    ''' </summary>
    Property sngUnitsClear() As Single
    ''' <summary>
    ''' Property relating to the MTAPOBD.Unused field
    ''' </summary>
    Property sUnused() As String

    ''' <summary>
    ''' IMTAPOBDRecord declares fields and Clone only. Nothing declared here opens, finds or
    ''' writes a record, so a copy made this way is stored only through an IMTAPOBD object.
    ''' </summary>
    Function Clone() As IMTAPOBDRecord

End Interface 'IMTAPOBDRecord
