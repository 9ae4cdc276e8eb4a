namespace InstallerUI
{
    /// <summary>
    /// What detection found: nothing yet, this build installed, an update of the current version,
    /// or nothing of this version.
    /// </summary>
    public enum InstallationState
    {
        Initializing,
        DetectedAbsent,
        DetectedPresent,
        DetectedUpdate
    }
}
