using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Runtime.InteropServices;
using System.Security.Principal;
using Microsoft.Win32;

namespace InstallerUI.SystemCheckerHarness
{
    /// <summary>
    /// One finding of the system check.
    /// </summary>
    public class SystemCheckMessage
    {
        public enum SysCheckMessageType
        {
            Information,
            Warning,
            Error
        }

        public SystemCheckMessage(SysCheckMessageType messageType, string message)
        {
            MessageType = messageType;
            Message = message;
        }

        public SysCheckMessageType MessageType { get; private set; }

        public string Message { get; private set; }
    }

    /// <summary>
    /// The product's minimums by name: "Minimum RAM" and "Minimum RAM 64" (MB, for 32- and 64-bit
    /// Windows), "Minimum CPU" (MHz) and "Minimum HDD" (MB free on the Program Files drive).
    /// </summary>
    public class ProductConstraints
    {
        private readonly Dictionary<string, string> constraints;

        public ProductConstraints(Dictionary<string, string> constraints)
        {
            this.constraints = constraints;
        }

        public long this[string name]
        {
            get { return long.Parse(constraints[name], CultureInfo.InvariantCulture); }
        }
    }

    /// <summary>
    /// Checks this computer against the product's minimums, and tells whether the user is an
    /// administrator and whether Windows has a restart pending.
    /// </summary>
    public class SystemChecker
    {
        private readonly List<SystemCheckMessage> messages = new List<SystemCheckMessage>();

        /// <summary>
        /// True when memory, processor speed and free disk space all meet the minimums; each shortfall
        /// is kept as an error message for SystemCheckMessages.
        /// </summary>
        public bool CheckSystem(ProductConstraints constraints)
        {
            messages.Clear();

            var memory = new MEMORYSTATUSEX { dwLength = (uint)Marshal.SizeOf(typeof(MEMORYSTATUSEX)) };
            if (!GlobalMemoryStatusEx(ref memory))
            {
                throw new InvalidOperationException("The memory size could not be read.");
            }
            long ramMB = (long)(memory.ullTotalPhys / (1024 * 1024));
            long minimumRamMB = constraints[Environment.Is64BitOperatingSystem ? "Minimum RAM 64" : "Minimum RAM"];
            if (ramMB < minimumRamMB)
            {
                AddError("This computer has {0} MB of memory; at least {1} MB is needed.", ramMB, minimumRamMB);
            }

            using (var key = Registry.LocalMachine.OpenSubKey(@"HARDWARE\DESCRIPTION\System\CentralProcessor\0"))
            {
                long cpuMHz = Convert.ToInt64(key.GetValue("~MHz"), CultureInfo.InvariantCulture);
                long minimumCpuMHz = constraints["Minimum CPU"];
                if (cpuMHz < minimumCpuMHz)
                {
                    AddError("The processor runs at {0} MHz; at least {1} MHz is needed.", cpuMHz, minimumCpuMHz);
                }
            }

            var drive = new DriveInfo(Path.GetPathRoot(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86)));
            long freeMB = drive.AvailableFreeSpace / (1024 * 1024);
            long minimumHddMB = constraints["Minimum HDD"];
            if (freeMB < minimumHddMB)
            {
                AddError("Drive {0} has {1} MB free; at least {2} MB is needed.", drive.Name, freeMB, minimumHddMB);
            }

            return messages.Count == 0;
        }

        public List<SystemCheckMessage> SystemCheckMessages()
        {
            return messages;
        }

        public bool UserIsAdmin()
        {
            using (var identity = WindowsIdentity.GetCurrent())
            {
                return new WindowsPrincipal(identity).IsInRole(WindowsBuiltInRole.Administrator);
            }
        }

        /// <summary>
        /// Windows keeps a restart pending when component servicing or Windows Update asks for one,
        /// or when files wait to be replaced at the next start.
        /// </summary>
        public bool RestartRequired()
        {
            using (var key = Registry.LocalMachine.OpenSubKey(@"SOFTWARE\Microsoft\Windows\CurrentVersion\Component Based Servicing\RebootPending"))
            {
                if (key != null)
                {
                    return true;
                }
            }

            using (var key = Registry.LocalMachine.OpenSubKey(@"SOFTWARE\Microsoft\Windows\CurrentVersion\WindowsUpdate\Auto Update\RebootRequired"))
            {
                if (key != null)
                {
                    return true;
                }
            }

            using (var key = Registry.LocalMachine.OpenSubKey(@"SYSTEM\CurrentControlSet\Control\Session Manager"))
            {
                var pending = key == null ? null : key.GetValue("PendingFileRenameOperations") as string[];
                return pending != null && pending.Length > 0;
            }
        }

        private void AddError(string format, params object[] args)
        {
            messages.Add(new SystemCheckMessage(SystemCheckMessage.SysCheckMessageType.Error, string.Format(format, args)));
        }

        [StructLayout(LayoutKind.Sequential)]
        private struct MEMORYSTATUSEX
        {
            public uint dwLength;
            public uint dwMemoryLoad;
            public ulong ullTotalPhys;
            public ulong ullAvailPhys;
            public ulong ullTotalPageFile;
            public ulong ullAvailPageFile;
            public ulong ullTotalVirtual;
            public ulong ullAvailVirtual;
            public ulong ullAvailExtendedVirtual;
        }

        [DllImport("kernel32.dll", SetLastError = true)]
        [return: MarshalAs(UnmanagedType.Bool)]
        private static extern bool GlobalMemoryStatusEx(ref MEMORYSTATUSEX lpBuffer);
    }
}
