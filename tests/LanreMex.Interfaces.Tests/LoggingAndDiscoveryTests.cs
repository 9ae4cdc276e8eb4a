/*
 * Checks that Logger writes through log4net under the logging type's full name at the level
 * called, and that adapter discovery returns nothing when the current directory holds only the
 * interfaces assembly.
 */
using System;
using System.IO;
using System.Linq;
using LanreMex.Interfaces;
using log4net.Appender;
using log4net.Config;
using Xunit;

namespace LanreMex.Interfaces.Tests
{
    public class LoggingAndDiscoveryTests
    {
        [Fact]
        public void Logger_WritesThroughLog4netUnderTheTypeName()
        {
            // The MemoryAppender keeps logged events in memory; BasicConfigurator attaches it to
            // the root logger, so events from any logger reach it.
            var appender = new MemoryAppender();
            BasicConfigurator.Configure(appender);

            Logger.CreateLogger(typeof(CombinedVATReturn)).Warn("boxes checked");

            // Filtering on the message picks out this event from any others logged during the run.
            var logged = appender.GetEvents().Single(e => e.RenderedMessage == "boxes checked");
            Assert.Equal(typeof(CombinedVATReturn).FullName, logged.LoggerName);
            Assert.Equal(log4net.Core.Level.Warn, logged.Level);
        }

        [Fact]
        public void GetAdapters_FindsNothingInAFolderWithoutAdapters()
        {
            // A fresh GUID in the folder name keeps runs apart, and the whole folder is removed
            // afterwards.
            var folder = Path.Combine(Path.GetTempPath(), "lanremex-noadapters-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            var previous = Environment.CurrentDirectory;
            try
            {
                // Only the interfaces assembly is copied in, which defines IAdapter but no
                // adapter, and the current directory is then switched to that folder for
                // GetAdapters.
                File.Copy(typeof(IAdapter).Assembly.Location, Path.Combine(folder, "LanreMex.Interfaces.dll"));
                Environment.CurrentDirectory = folder;

                Assert.Empty(Adapters.GetAdapters());
            }
            finally
            {
                // The finally block restores the working directory even when an assertion fails,
                // so later tests do not run inside a deleted folder.
                Environment.CurrentDirectory = previous;
                Directory.Delete(folder, true);
            }
        }
    }
}
