// Stand-in for the auto-update manager, outside code that can't be had here. It keeps the
// registrations in registrations.txt and answers update checks from feed/<ProductId>.txt (a
// version) in the folder named by the AUTOUPDATE_DIR environment variable (default: a folder
// under the local application data folder). Install requests are recorded in installs.txt.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace Sage.Central.AutoUpdateManager
{
    public enum Command { RunAndHide, FindAvailableUpdates, DownloadAndInstallUpdates }

    /// <summary>Values below NoUpdatesFound mean an update is available.</summary>
    public enum ExitCode { UpdatesAvailable = 0, NoUpdatesFound = 1, Failed = 2 }

    public interface IEntity
    {
        Command Command { get; set; }
        string ProductId { get; set; }
        string Version { get; set; }
        string KeyFile { get; set; }
        string Culture { get; set; }
        string SerialNumber { get; set; }
        TimeSpan AutoUpdatePeriod { get; set; }
    }

    public class Entity : IEntity
    {
        public Command Command { get; set; }
        public string ProductId { get; set; }
        public string Version { get; set; }
        public string KeyFile { get; set; }
        public string Culture { get; set; }
        public string SerialNumber { get; set; }
        public TimeSpan AutoUpdatePeriod { get; set; }
    }

    public class AutoUpdateManager
    {
        public static AutoUpdateManager Instance { get; } = new AutoUpdateManager();

        private static string Folder
        {
            get
            {
                string dir = Environment.GetEnvironmentVariable("AUTOUPDATE_DIR");
                if (string.IsNullOrEmpty(dir))
                    dir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "AutoUpdateManager");
                Directory.CreateDirectory(dir);
                return dir;
            }
        }

        private static string RegistrationsFile => Path.Combine(Folder, "registrations.txt");

        private static string Line(IEntity e) => e.ProductId + "|" + e.KeyFile;

        private static bool IsOf(string registration, IEntity e) =>
            registration.StartsWith(Line(e) + "|", StringComparison.OrdinalIgnoreCase);

        private static List<string> Registrations() =>
            File.Exists(RegistrationsFile) ? File.ReadAllLines(RegistrationsFile).ToList() : new List<string>();

        public bool IsRegisteredForAutoUpdates(IEntity entity) =>
            Registrations().Any(l => IsOf(l, entity));

        public void RegisterForAutoUpdates(IEntity entity)
        {
            File.AppendAllLines(RegistrationsFile, new[] { Line(entity) + "|" + entity.Version + "|" + entity.AutoUpdatePeriod });
        }

        public void UnregisterForAutoUpdates(IEntity entity)
        {
            File.WriteAllLines(RegistrationsFile,
                Registrations().Where(l => !IsOf(l, entity)));
        }

        public ExitCode RunAutoUpdate(IEntity entity)
        {
            string feed = Path.Combine(Folder, "feed", entity.ProductId + ".txt");
            if (!File.Exists(feed) || !Version.TryParse(File.ReadAllText(feed).Trim(), out Version available)
                || !Version.TryParse(entity.Version, out Version current))
                return ExitCode.NoUpdatesFound;
            if (available <= current)
                return ExitCode.NoUpdatesFound;
            if (entity.Command == Command.DownloadAndInstallUpdates)
                File.AppendAllLines(Path.Combine(Folder, "installs.txt"), new[] { entity.ProductId + "|" + entity.Version + "|" + available });
            return ExitCode.UpdatesAvailable;
        }
    }
}
