// Stand-in for the data exchange engine's model (outside code that can't be had here): the job
// statuses the engine records per dataset, and the backups it lists.
using System;
using System.Collections.Generic;

namespace Sage.Data.Exchange.Model
{
    public enum AdapterJobType { Sync, Reset, Backup }

    public enum ScheduledTaskStatus { Running, Completed, Failed }

    public class PersistentScheduledTaskState
    {
        public ScheduledTaskStatus Status { get; set; }
        public DateTime Started { get; set; }
        public DateTime? Finished { get; set; }
        public string Message { get; set; }
    }

    public class JobStatus
    {
        public AdapterJobType JobType { get; set; }
        public string Dataset { get; set; }
        public List<string> RequiredTags { get; set; } = new List<string>();
        public PersistentScheduledTaskState JobState { get; set; }
    }

    /// <summary>An app adapter's persistent state: the job statuses of all its datasets, oldest first.</summary>
    public class AdapterState
    {
        public List<JobStatus> JobStatuses { get; set; } = new List<JobStatus>();
    }

    public class BackupStatus
    {
        public string Dataset { get; set; }
        public DateTime BackupDate { get; set; }
        public int Files { get; set; }
    }
}
