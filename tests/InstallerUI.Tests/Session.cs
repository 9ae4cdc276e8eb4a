using System.ComponentModel.Composition;
using System.ComponentModel.Composition.Hosting;
using System.Reflection;
using InstallerUI.ViewModels;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace InstallerUI.Tests
{
    /// <summary>
    /// One run of the UI as the engine starts it: the managed host's factory reads
    /// BootstrapperCore.config and creates the UI, composed as Run composes it. The test thread is
    /// the UI thread; Events is the interface the engine calls. Run's catalog is the whole assembly,
    /// which Mono cannot list (its views derive from WPF types), so the pages that load without WPF
    /// are listed here: the maintenance page (WPF-typed icons) is left out.
    /// </summary>
    public class Session
    {
        public readonly FakeEngine Engine = new FakeEngine();
        public InstallerUIBootstrapper Bootstrapper;
        public CompositionContainer Container;
        public MainViewModel Main;

        public IBootstrapperApplication Events
        {
            get { return Bootstrapper; }
        }

        public static Session Start(LaunchAction action, Display display, params string[] variables)
        {
            var session = new Session();
            foreach (var variable in variables)
            {
                var parts = variable.Split(new[] { '=' }, 2);
                session.Engine.Strings[parts[0]] = parts[1];
            }

            object command = new Command();
            typeof(Command).GetField("action", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(command, action);
            typeof(Command).GetField("display", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(command, display);
            var boxed = (Command)command;

            session.Bootstrapper = (InstallerUIBootstrapper)new BootstrapperApplicationFactory().Create(session.Engine, ref boxed);
            session.Container = new CompositionContainer(new TypeCatalog(typeof(MainViewModel), typeof(SystemCheckerViewModel),
                typeof(LicenceViewModel), typeof(InstallTypeViewModel), typeof(InstallAdvancedViewModel), typeof(InstallUpgradeViewModel),
                typeof(InstallConfirmationViewModel), typeof(UpdateViewModel), typeof(InstallProgressViewModel),
                typeof(InstallSucceededViewModel), typeof(InstallFailedViewModel)));
            var batch = new CompositionBatch();
            batch.AddExportedValue<InstallerUIBootstrapper>(session.Bootstrapper);
            batch.AddExportedValue<IUIInteractionService>(session.Bootstrapper);
            batch.AddExportedValue<Engine>(session.Bootstrapper.Engine);
            batch.AddExportedValue<CompositionContainer>(session.Container);
            session.Container.Compose(batch);
            session.Main = session.Container.GetExportedValue<MainViewModel>();
            return session;
        }

        public T Show<T>() where T : ViewModelBase
        {
            var page = Container.GetExportedValue<T>();
            Main.ViewModel = page;
            return page;
        }
    }
}
