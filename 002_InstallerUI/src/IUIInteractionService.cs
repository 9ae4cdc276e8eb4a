using System;

namespace InstallerUI
{
    /// <summary>
    /// What the view-models ask of the user interface host. The engine raises its events on its own
    /// thread; RunOnUIThread runs the action on the UI thread and returns once it has run.
    /// </summary>
    public interface IUIInteractionService
    {
        void RunOnUIThread(Action action);

        void ShowMessageBox(string message);

        IntPtr GetMainWindowHandle();

        void CloseUIAndExit();
    }
}
