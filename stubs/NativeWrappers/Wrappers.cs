// Stand-in for the accounting program's native objects that the managed code is handed: each is
// called through its table of virtual methods (see NativeObject), which the host fills in.
// Transaction is the 32-bit record of a bank transaction awaiting approval (48 bytes: rule, bank,
// type, reference as CSGString at 0, 8, 16, 24; amount as double at 32; date at 40 as days since
// 31/12/1969).
using System.Runtime.InteropServices;
using NativeRuntime;

namespace BankCloudTransactionApprovalWrapper
{
    public unsafe struct TransactionApproval
    {
        [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
        public delegate void GetTransactionsMethod(TransactionApproval* self, std.TransactionVector* result);

        /// <summary>Every bank transaction awaiting approval.</summary>
        public static void GetTransactions(TransactionApproval* self, std.TransactionVector* result)
        {
            NativeObject.Method<GetTransactionsMethod>(self, 0)(self, result);
        }
    }

    [StructLayout(LayoutKind.Sequential, Size = 48)]
    public unsafe struct Transaction
    {
        public static void Assign(Transaction* t, string rule, string bank, string type, string reference, double amount, ushort date)
        {
            byte* p = (byte*)t;
            BankCloud.CSGString.Assign((BankCloud.CSGString*)p, rule);
            BankCloud.CSGString.Assign((BankCloud.CSGString*)(p + 8), bank);
            BankCloud.CSGString.Assign((BankCloud.CSGString*)(p + 16), type);
            BankCloud.CSGString.Assign((BankCloud.CSGString*)(p + 24), reference);
            *(double*)(p + 32) = amount;
            *(ushort*)(p + 40) = date;
        }
    }
}

namespace BankCloudRulesWrapper
{
    public unsafe struct EntitiesProvider
    {
        [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
        public delegate void GetEntitiesMethod(EntitiesProvider* self, sbyte* entityType, sbyte* filter, int start, int count, std.EntityInfoVector* result);

        /// <summary>The entities of a type matching the filter, count of them from start (count 0: all).</summary>
        public static void GetEntities(EntitiesProvider* self, sbyte* entityType, sbyte* filter, int start, int count, std.EntityInfoVector* result)
        {
            NativeObject.Method<GetEntitiesMethod>(self, 0)(self, entityType, filter, start, count, result);
        }
    }

    public struct BankCloudRuleManager { }
}

namespace InProductDiscoveryWrapper
{
    public unsafe struct IInProductDiscovery
    {
        [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
        public delegate byte ClickMethod(IInProductDiscovery* self, char* name);

        public static bool WebLinkClicked(IInProductDiscovery* self, char* action)
        {
            return NativeObject.Method<ClickMethod>(self, 0)(self, action) != 0;
        }

        public static bool ActionButtonClicked(IInProductDiscovery* self, char* featureName)
        {
            return NativeObject.Method<ClickMethod>(self, 1)(self, featureName) != 0;
        }
    }
}

namespace Sage.Accounts.HelpCentre
{
    public unsafe struct HelpCentreCommandInterface
    {
        [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
        public delegate byte ExecuteCommandMethod(HelpCentreCommandInterface* self, char* commandName);

        public static bool ExecuteCommand(HelpCentreCommandInterface* self, char* commandName)
        {
            return NativeObject.Method<ExecuteCommandMethod>(self, 0)(self, commandName) != 0;
        }
    }
}
