namespace QuaviTia.CYDEVIA.SLS.Infrastructure
{
    using log4net;
    using QuaviTia.CYDEVIA.SLS.Core;
    using System;
    using System.IO;
    using System.Management;
    using System.Runtime.InteropServices;
    using System.Security.Cryptography;
    using System.Text;

    /// <summary>
    /// DeviceService is an implementation of IDeviceService
    /// 
    /// This implementation details how to retrieve device/machine information to uniquely identify the
    /// underlying hardware. This is leveraged when a SLS entitlement request is generated.
    /// </summary>
    public class DeviceService : IDeviceService
    {
        /// <summary>
        /// Logging
        /// </summary>
        private static readonly ILog _log = LogManager.GetLogger(typeof(DeviceService));

        /// <summary>
        /// The default device name that is used if we are unable to retrieve one
        /// </summary>
        private const String DEFAULT_DEVICE_NAME = "UNKNOWN";

        /// <summary>
        /// WMI class that stores the hardware ID
        /// </summary>
        private const String WMI_CLASS_PATH = "Win32_ComputerSystemProduct";

        /// <summary>
        /// WMI class property that returns the hardwareID
        /// </summary>
        private const String WMI_UUID = "UUID";

        /// <summary>
        /// File holding the machine UUID on Unix-like systems
        /// </summary>
        private const String UNIX_MACHINE_ID_PATH = "/etc/machine-id";


        #region Public interface

        /// <summary>
        /// Retreive the device descriptor for the current machine
        /// </summary>
        /// <returns>Device descriptor</returns>
        public DeviceDescriptor GetDeviceDescriptor()
        {
            string strMethName = "GetDeviceDescriptor";
            _log.Debug(String.Format("Entering {0}", strMethName));

            DeviceDescriptor device = new DeviceDescriptor
            {
                Name = GetDeviceName(),
                HardwareSignature = GetHardwareSignature()
            };

            _log.Debug(String.Format("Leaving  {0}", strMethName));
            return device;

        }
        #endregion Public interface

        #region Private methods

        /// <summary>
        /// Returns the machine name.
        /// </summary>
        /// <returns>A string containing the machine name.</returns>
        private string GetDeviceName()
        {
            string strMethName = "GetDeviceName";
            _log.Debug(String.Format("Entering {0}", strMethName));

            String name = DEFAULT_DEVICE_NAME;
            try
            {
                name = System.Environment.MachineName;
            }
            catch (Exception ex)
            {
                _log.Error(String.Format("{0} - Caught exception:", strMethName), ex);
            }
            _log.Info(String.Format("{0} - Device name = {1}", strMethName, name));

            _log.Debug(String.Format("Leaving  {0}", strMethName));
            return name;
        }

        /// <summary>
        /// Build the hardware signature for this machine.
        /// 
        /// The device signature is now generated from a combination of the machine name and the serial
        /// number assigned to the system drive.
        /// This provides a case insensitive 64 character hash of the two with the idea that it will provide
        /// a mechanism to uniquely identify a device with minimal chance of that key being stolen.
        /// Should SLS event reflect a machine name in different case(s) then it will need to take the
        /// upper case version before generated the hash. The existing mechanism to retrieve the WMI 
        /// UUID will be well be used as an alternative method if a 'valid' hash cannot be generated.
        /// </summary>
        /// <returns>Hardware signature</returns>
        private string GetHardwareSignature()
        {
            string strMethName = "GetHardwareSignature";
            _log.Debug(String.Format("Entering {0}", strMethName));

            // The hash is already upper-case hex, so ToUpper only affects the WMI fallback. The
            // result must match the HardwareSignature stored in an entitlement exactly, because
            // DocumentValidator compares them with ordinal ==.
            String signature = GetHardwareID().ToUpper();
            if (String.IsNullOrEmpty(signature))
            {
                // Alternative WMI query
                _log.Warn(String.Format("{0} - Failed to create signature so using alternative WMI mechanism", strMethName));
                // This is used only when GetHardwareID returns an empty string, for example when
                // the volume serial is unavailable or hashing threw.
                signature = GetAlternateHardwareID().ToUpper();
            }
            _log.Info(String.Format("{0} - Hardware signature = {1}", strMethName, signature));

            _log.Debug(String.Format("Leaving  {0}", strMethName));
            return signature;
        }

        /// <summary>
        /// Hashes "MACHINENAME@serial" with SHA-256 into 64 upper-case hex characters. Renaming the
        /// machine or reformatting the system volume changes the result and breaks the match with
        /// existing entitlements. Returns an empty string on any failure so the caller falls back
        /// to WMI.
        /// </summary>
        private String GetHardwareID()
        {
            string strMethName = "GetHardwareID";
            _log.Debug(String.Format("Entering {0}", strMethName));

            String sig = String.Empty;
            String serialNum = GetSystemVolumeSerialNumber();
            if (!String.IsNullOrEmpty(serialNum))
            {
                try
                {
                    SHA256 shaHash = SHA256.Create();
                    // The serial is the decimal form of a UInt32, for example "MYPC@1234567890".
                    // Changing the separator, order or encoding changes every signature.
                    String machineName = System.Environment.MachineName + "@" + serialNum;
                    Byte[] bytesToProcess = Encoding.UTF8.GetBytes(machineName);
                    Byte[] bytesProcessed = shaHash.ComputeHash(bytesToProcess);
                    StringBuilder sb = new StringBuilder();
                    foreach (byte b in bytesProcessed)
                    {
                        // "X2" gives two digits per byte, so 32 bytes always give 64 characters,
                        // for example 0x0A gives "0A".
                        sb.Append(b.ToString("X2"));  // X creates upper hex equivalent of the byte passed in
                    }
                    sig = sb.ToString();
                }
                catch (Exception ex)
                {
                    _log.Error(String.Format("{0} - Caught exception:", strMethName), ex);
                    sig = string.Empty;
                }
            }
            else
            {
                _log.Error(String.Format("{0} - Failed to get system volume serial number", strMethName));
            }
            _log.Debug(String.Format("Leaving  {0}. Return value = {1}", strMethName, sig));
            return sig;
        }

        /// <summary>
        /// Invokes GetVolumeInformation (Kernel32.dll). Gets the serial number assigned to the system drive.
        /// </summary>
        /// <returns>The serial number, or string.Empty if unable to retrieve it</returns>
        private string GetSystemVolumeSerialNumber()
        {
            string strMethName = "GetSystemVolumeSerialNumber";
            _log.Debug(String.Format("Entering {0}", strMethName));

            String signature = string.Empty;
            try
            {
                // This targets the volume that holds the system directory, for example "C:\" from
                // "C:\Windows\system32", not the volume the program runs from.
                String root = Path.GetPathRoot(Environment.SystemDirectory);
                UInt32 serialNum = 0;
                UInt32 maxCompLength = 0;
                StringBuilder volumeName = new StringBuilder(256);
                UInt32 flags = 0;
                StringBuilder fsName = new StringBuilder(256);
                bool getVolExResult = GetVolumeInformation(root, volumeName, (UInt32)volumeName.Capacity, ref serialNum, ref maxCompLength, ref flags, fsName, (uint)fsName.Capacity);
                // A zero serial, or a failed call, is treated as no serial. The method then
                // returns an empty string, which sends the caller to the WMI fallback.
                if (getVolExResult && serialNum > 0)
                {
                    // This is an unsigned decimal with no padding, so it has between 1 and 10
                    // digits.
                    signature = Convert.ToString(serialNum);
                }
            }
            catch (Exception ex)
            {
                _log.Error(String.Format("{0} - Caught exception:", strMethName), ex);
                signature = string.Empty;
            }
            _log.Debug(String.Format("Leaving  {0}. Return value = {1}", strMethName, signature));
            return signature;
        }

        /// <summary>
        /// Original method for retreiving a hardware signature id
        /// </summary>
        /// <returns>The hardware signature</returns>
        private string GetAlternateHardwareID()
        {
            string strMethName = "GetAlternateHardwareID";
            _log.Debug(String.Format("Entering {0}", strMethName));

            String UUID = String.Empty;
            // WMI exists only on Windows; elsewhere the system's machine UUID stands in for the
            // computer system product UUID.
            if (Environment.OSVersion.Platform == PlatformID.Unix)
                return File.ReadAllText(UNIX_MACHINE_ID_PATH).Trim();
            using (ManagementClass mc = new ManagementClass(WMI_CLASS_PATH))
            {
                ManagementObjectCollection moCollection = mc.GetInstances();
                ManagementObjectCollection.ManagementObjectEnumerator mocEnum = moCollection.GetEnumerator();
                // Only the first WMI instance is read. If there are none, Current is null and UUID
                // stays empty.
                mocEnum.MoveNext();
                if (mocEnum.Current != null)
                    UUID = (String)mocEnum.Current[WMI_UUID];
            }

            _log.Debug(String.Format("Leaving  {0}. Return value = {1}", strMethName, UUID));
            return UUID;
        }

        #endregion Private methods

        #region External calls

        /// <summary>
        /// Retrieve the serial number and other information about the underlying file system
        /// </summary>
        [DllImport("Kernel32.dll", SetLastError = true, CharSet = CharSet.Auto)]
        static extern bool GetVolumeInformation(
            string PathName,
            StringBuilder VolumeNameBuffer,
            UInt32 VolumeNameSize,
            ref UInt32 VolumeSerialNumber,
            ref UInt32 MaximumComponentLength,
            ref UInt32 FileSystemFlags,
            StringBuilder FileSystemNameBuffer,
            UInt32 FileSystemNameSize);
        #endregion External calls
    }
}
