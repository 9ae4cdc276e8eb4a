 
/*
 * Builds a business ID from an entitlement's account number and combined serial number, joined by
 * a hyphen.
 */
namespace LanreMex.Interfaces
{
    public class BusinessIDHelper
    {
        public static string GetBusinessId(CustomerEntitlement customerEntitlement)
        {
            // A null entitlement keeps both defaults, giving "unknown-unknown". A null property on
            // a present entitlement concatenates as empty text.
            string accountNumber = "unknown";
            string combinedSerialNumber = "unknown";
            if (customerEntitlement != null)
            {
                accountNumber = customerEntitlement.AccountNumber;
                combinedSerialNumber = customerEntitlement.CombinedSerialNumber;
            }

            return accountNumber + "-" + combinedSerialNumber;
        }
    }
}
