 
namespace LanreMex.Interfaces
{
    public class BusinessIDHelper
    {
        public static string GetBusinessId(CustomerEntitlement customerEntitlement)
        {
            string customerSerialNumber = "unknown";
            string customerID = "unknown";
            if (customerEntitlement != null)
            {
                customerSerialNumber = customerEntitlement.AccountNumber;
                customerID = customerEntitlement.CombinedSerialNumber;
            }

            // With no entitlement this yields "unknown-unknown"; otherwise the account number, a
            // hyphen, then the combined serial number.
            return customerSerialNumber + "-" + customerID;
        }
    }
}
