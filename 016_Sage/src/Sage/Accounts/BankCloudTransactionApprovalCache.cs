/*
 * Copies native transaction records into managed lists. The native TransactionApproval object
 * fills a vector of 48-byte records. Each record dated inside the range becomes a transactionInfo,
 * and the result seeds both dateFilteredCache and sortedCache.
 */
using System;
using System.Collections.Generic;
using BankCloudTransactionApprovalWrapper;
using BankCloud;
using Sage.Accounts.Integration;

namespace Sage.Accounts
{
    internal partial class BankCloudTransactionApproval
    {
        // 32-bit native Transaction: rule, bank, type, ref (CSGString) at 0, 8, 16, 24; amount at 32; date at 40.
        private const int nativeTransactionSize = 48;

        // Reads the transactions awaiting approval dated from fromDate to toDate (0: no bound) and
        // starts the sorted cache again from them.
        private unsafe void PopulateDateFilteredCache(UInt16 fromDate, UInt16 toDate)
        {
            std.TransactionVector transactions;
            TransactionApproval.GetTransactions(m_transactionApproval, &transactions);

            dateFilteredCache = new List<transactionInfo>();

            // The vector's first two 32-bit words are its begin and end addresses. The loop steps
            // one record at a time, so six records end 6 × 48 = 288 bytes after begin, and an
            // empty vector adds nothing.
            for (UInt32 item = *(UInt32*)&transactions; item != *(UInt32*)((IntPtr)(&transactions) + 4); item += nativeTransactionSize)
            {
                UInt16 date = *(UInt16*)(item + 40);

                // A bound of 0 is open, so (0, 0) keeps every record and (fromDate, 0) keeps that
                // day onward. Both ends are inclusive.
                if ((fromDate == 0 || date >= fromDate) && (toDate == 0 || date <= toDate))
                {
                    transactionInfo transInfo = new transactionInfo();
                    transInfo.Rule = Utils.nativeStringToManagedString((CSGString*)item);
                    transInfo.Bank = Utils.nativeStringToManagedString((CSGString*)(item + 8));
                    transInfo.Type = Utils.nativeStringToManagedString((CSGString*)(item + 16));
                    transInfo.Ref = Utils.nativeStringToManagedString((CSGString*)(item + 24));
                    transInfo.Amount = *(Double*)(item + 32);
                    transInfo.Date = Utils.accountsDateToManagedDate(date);
                    dateFilteredCache.Add(transInfo);
                }
            }

            // This is a separate copy, so reordering sortedCache leaves dateFilteredCache in
            // native order.
            sortedCache = new List<transactionInfo>(dateFilteredCache);
        }
    }
}
