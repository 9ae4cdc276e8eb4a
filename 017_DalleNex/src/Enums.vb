''' <summary>
''' Enumerations shared by the table interfaces: period and year selectors, ledger flags,
''' transaction identifiers, and the open modes, lock options, operation codes and save kinds that
''' the Open and Find signatures take.
''' </summary>
Public Enum elvaLixPeriod
  ''' <summary>
  ''' BBF sits at 0 before periods 1 to 13, whose values equal their period numbers, and Total
  ''' follows at 14.
  ''' </summary>
  acPeriodBBF = 0
  acPeriod1 = 1
  acPeriod2 = 2
  acPeriod3 = 3
  acPeriod4 = 4
  acPeriod5 = 5
  acPeriod6 = 6
  acPeriod7 = 7
  acPeriod8 = 8
  acPeriod9 = 9
  acPeriod10 = 10
  acPeriod11 = 11
  acPeriod12 = 12
  acPeriod13 = 13
  acPeriodTotal = 14
End Enum

Public Enum elvaLixYear
  acCurrentYear = 0
  ac1YearPast = 1
  ac2YearsPast = 2
  ac3YearsPast = 3
  ac4YearsPast = 4
End Enum

Public Enum TrxLedger
  ''' <summary>
  ''' Values are powers of two, so ledgers combine with Or: NL Or SL gives 3, while None, 0, has no
  ''' bit set.
  ''' </summary>
  eTrxLedgerNone = 0
  eTrxLedgerNL = 1
  eTrxLedgerSL = 2
  eTrxLedgerPL = 4
  eTrxLedgerCB = 8
  eTrxLedgerST = 16
  eTrxLedgerSO = 32
  eTrxLedgerPO = 64
  eTrxLedgerMisc = 128
End Enum

Public Enum eTrxIDs
  ''' <summary>
  ''' No explicit values: members count up from eTrxNone = 0 in order, so inserting one mid-list
  ''' shifts every later value.
  ''' </summary>
  eTrxNone
  eTrx034
  eTrx052
  eTrx121
  eTrx122
  eTrx125
  eTrx220
  eTrx221
  eTrx222
  eTrx223
  eTrx251
  eTrx252
  eTrx320
  eTrx321
  eTrx322
  eTrx323
  eTrx351
  eTrx352
  eTrx364
  eTrx420
  eTrx421
  eTrx422
  eTrx423
  eTrx521
  eTrx522
  eTrx582
  eTrx614
  eTrx625Print
  eTrx625Post
  eTrxAddNewCustomer
  eTrxAddNewStockOBal
  eTrxAddNewSupplier
  eTrxAssetDepreciation
  eTrxConsolidation
  eTrxMoneyAdjustment
  eTrxPacioliClientDataChange
End Enum

Public Enum btrOpen
  Normal = 0
  Accelerated = -1
  ''' <summary>
  ''' ReadOnly and Read share -2, so turning -2 back into a name can give either one.
  ''' </summary>
  [ReadOnly] = -2
  Read = -2
  Verify = -3
  Exclusive = -4
End Enum

Public Enum btrSave
  ''' <summary>
  ''' Taken from btrOp, so casting a btrSave gives the matching operation code, 2 or 3.
  ''' </summary>
  Insert = btrOp.Insert
  Update = btrOp.Update
End Enum

Public Enum btrLock
  None = 0
  Wait = 100
  NoWait = 200
End Enum

Public Enum btrOp
  ''' <summary>
  ''' Codes are explicit and skip 8, 16 to 18 and 29 to 32; changing Insert or Update here also
  ''' changes btrSave.
  ''' </summary>
  [Open] = 0
  [Close] = 1
  Insert = 2
  Update = 3
  Delete = 4
  GetEqual = 5
  GetNext = 6
  GetPrevious = 7
  GetNearest = 9
  GetLessThan = 10
  GetLessThanOrEqual = 11
  GetFirst = 12
  GetLast = 13
  [Create] = 14
  GetStat = 15
  BeginTransaction = 19
  EndTransaction = 20
  AbortTransaction = 21
  GetPosition = 22
  GetDirect = 23
  StepNext = 24
  StopEngine = 25
  BTRVersion = 26
  Unlock = 27
  Reset = 28
  StepFirst = 33
  StepLast = 34
  StepPrevious = 35
  GetNextExtended = 36
End Enum

Public Enum eTrxMode
  Disabled = 0
  Selected = 1
  Enabled = 2
End Enum
