namespace InstallerUI.Extensions
{
    /// <summary>
    /// Told which directory of a folder tree the user has selected.
    /// </summary>
    public interface ISelectableDirectoryWatcher
    {
        SelectableDirectory SelectedDirectory { get; set; }
    }
}
