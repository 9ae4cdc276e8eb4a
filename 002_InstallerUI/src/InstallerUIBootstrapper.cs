using System;
using System.ComponentModel.Composition;
using System.ComponentModel.Composition.Hosting;
using System.Windows;
using System.Windows.Interop;
using System.Windows.Threading;

using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

using InstallerUI.ViewModels;
using InstallerUI.Views;

// The engine's BootstrapperApplicationFactory loads the assembly named in BootstrapperCore.config
// and creates the type this attribute names.
[assembly: BootstrapperApplication(typeof(InstallerUI.InstallerUIBootstrapper))]

namespace InstallerUI
{
    /// <summary>
    /// The bootstrapper application the engine creates. The engine's OnStartup calls Run on a new
    /// thread of its own (AsyncExecution), which becomes the UI thread: Run takes that thread's
    /// dispatcher, which RunOnUIThread invokes on and CloseUIAndExit shuts down.
    /// </summary>
    public class InstallerUIBootstrapper : BootstrapperApplication, IUIInteractionService
    {
        private Dispatcher dispatcher = Dispatcher.CurrentDispatcher;
        private IntPtr mainWindowHandle = IntPtr.Zero;

        /// <summary>
        /// Handed to the engine when the UI ends.
        /// </summary>
        public int ExitCode { get; set; }

        /// <summary>
        /// Set by the Restart now button; answered to the engine at shutdown.
        /// </summary>
        public bool RestartRequestedByUser { get; set; }

        /// <summary>
        /// Composes the view-models of this assembly with this object (as itself and as the
        /// IUIInteractionService), the engine and the container itself exported to them, shows the
        /// main window, starts detection and runs the dispatcher until the UI closes.
        /// </summary>
        protected override void Run()
        {
            dispatcher = Dispatcher.CurrentDispatcher;
            using (var container = new CompositionContainer(new AssemblyCatalog(typeof(InstallerUIBootstrapper).Assembly)))
            {
                var batch = new CompositionBatch();
                batch.AddExportedValue<InstallerUIBootstrapper>(this);
                batch.AddExportedValue<IUIInteractionService>(this);
                batch.AddExportedValue<Engine>(Engine);
                batch.AddExportedValue<CompositionContainer>(container);
                container.Compose(batch);

                var mainViewModel = container.GetExportedValue<MainViewModel>();
                // The system check page shows while detection runs; DetectComplete moves on from it.
                mainViewModel.ViewModel = container.GetExportedValue<SystemCheckerViewModel>();

                // Silent and passive runs go without a window.
                if (Display.Full == Command.Display)
                {
                    var mainWindow = new MainWindow { DataContext = mainViewModel };
                    mainWindow.Closed += (_, ea) => CloseUIAndExit();
                    mainWindow.Show();
                    mainWindowHandle = new WindowInteropHelper(mainWindow).Handle;
                }

                Engine.Detect();
                Dispatcher.Run();
                Engine.Quit(ExitCode);
            }
        }

        protected override void OnShutdown(ShutdownEventArgs args)
        {
            base.OnShutdown(args);
            if (RestartRequestedByUser)
            {
                args.Result = Result.Restart;
            }
        }

        public void RunOnUIThread(Action action)
        {
            if (dispatcher.CheckAccess())
            {
                action();
            }
            else
            {
                dispatcher.Invoke(DispatcherPriority.Send, action);
            }
        }

        public void ShowMessageBox(string message)
        {
            MessageBox.Show(message);
        }

        public IntPtr GetMainWindowHandle()
        {
            return mainWindowHandle;
        }

        public void CloseUIAndExit()
        {
            dispatcher.InvokeShutdown();
        }
    }
}
