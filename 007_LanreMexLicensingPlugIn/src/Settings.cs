/*
 * Holds the service address and two code arrays that each certificate strategy turns into its
 * key-file password.
 */
namespace LanreMex.Licensing.PlugIn
{
	internal static class Settings
    {
	    internal const string ServiceURL = "https://licensing.services.example/lic/services/LicenceService";
        internal static  int[] SignatureSettings = new int[] {67, 89, 78, 80, 82, 85, 66, 89, 81, 82, 69};
	    internal static int[] SSLSettings = new int[] {67, 89, 78, 80, 82, 85, 66, 89, 81, 82, 69};
    }
}
