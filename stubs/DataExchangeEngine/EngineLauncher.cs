// Stand-in for the data exchange engine (outside code that can't be had here). It keeps its store
// in engine.json in the folder named by the DATA_EXCHANGE_STORE environment variable (default: a
// folder under the temp folder): app and connectivity adapter configs per adapter id, job statuses,
// linked datasets, queued and uploaded files, backups by date, consents and integrations. The
// portal's side of the consent steps is the file sdi-portal.json in the same folder: a JSON array
// of { "passcode": "...", "application": { "name": "...", "domain": "...", ... } }.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using Sage.Core.Common.Security;
using Sage.Core.Microsoft.Graph.Entities;
using Sage.Data.Exchange.Model;

namespace Sage.Data.Exchange.Engine
{
    public enum EngineType { DataSync, Backup }

    public enum EngineOperation { RunDataSync, ResetDataSync, RunBackup }

    public class EngineArguments
    {
        public string Dataset { get; set; }
        public string ConnectivityAdapter { get; set; }
        public List<string> RequiredTags { get; } = new List<string>();
    }

    public class EngineLauncher
    {
        private static readonly object Gate = new object();
        private static string _folder;
        private static EngineStore _store;

        private readonly EngineType _type;
        private readonly EngineOperation _operation;
        private readonly string _appAdapter;

        public EngineLauncher(EngineType type, EngineOperation operation, string appAdapter)
        {
            _type = type;
            _operation = operation;
            _appAdapter = appAdapter;
        }

        public EngineArguments Arguments { get; } = new EngineArguments();

        /// <summary>Opens the store named by DATA_EXCHANGE_STORE.</summary>
        public static void Initialise()
        {
            lock (Gate)
            {
                _folder = Environment.GetEnvironmentVariable("DATA_EXCHANGE_STORE");
                if (string.IsNullOrEmpty(_folder))
                {
                    _folder = Path.Combine(Path.GetTempPath(), "DataExchangeEngine");
                }
                Directory.CreateDirectory(_folder);
                var file = Path.Combine(_folder, "engine.json");
                _store = File.Exists(file) ? JsonConvert.DeserializeObject<EngineStore>(File.ReadAllText(file)) : new EngineStore();
            }
        }

        private static T Use<T>(Func<EngineStore, T> action, bool save = true)
        {
            lock (Gate)
            {
                if (_store == null)
                {
                    Initialise();
                }
                var result = action(_store);
                if (save)
                {
                    File.WriteAllText(Path.Combine(_folder, "engine.json"), JsonConvert.SerializeObject(_store, Formatting.Indented));
                }
                return result;
            }
        }

        private static string Key(params string[] parts)
        {
            return string.Join("|", parts);
        }

        private static List<TItem> ListOf<TItem>(Dictionary<string, List<TItem>> map, string key)
        {
            List<TItem> list;
            if (!map.TryGetValue(key, out list))
            {
                map[key] = list = new List<TItem>();
            }
            return list;
        }

        public static void SetAppAdapterConfig<T>(string appAdapter, T config)
        {
            Use(s => s.AppConfigs[appAdapter] = config == null ? null : JToken.FromObject(config));
        }

        public static T GetAppAdapterConfig<T>(string appAdapter)
        {
            return Use(s => s.AppConfigs.TryGetValue(appAdapter, out var c) && c != null ? c.ToObject<T>() : default(T), false);
        }

        public static void SetConnectivityAdapterConfig<T>(string connectivityAdapter, T config)
        {
            Use(s => s.ConnectivityConfigs[connectivityAdapter] = config == null ? null : JToken.FromObject(config));
        }

        public static T GetConnectivityAdapterConfig<T>(string connectivityAdapter)
        {
            return Use(s => s.ConnectivityConfigs.TryGetValue(connectivityAdapter, out var c) && c != null ? c.ToObject<T>() : default(T), false);
        }

        /// <summary>The app adapter's state; it holds the job statuses of all its datasets.</summary>
        public static AdapterState GetState(string appAdapter, string dataset)
        {
            return Use(s => JToken.FromObject(StateOf(s, appAdapter)).ToObject<AdapterState>(), false);
        }

        private static AdapterState StateOf(EngineStore s, string appAdapter)
        {
            AdapterState state;
            if (!s.States.TryGetValue(appAdapter, out state))
            {
                s.States[appAdapter] = state = new AdapterState();
            }
            return state;
        }

        public static void RunDataSync(string appAdapter, string connectivityAdapter, string dataset)
        {
            Run(EngineType.DataSync, EngineOperation.RunDataSync, appAdapter, connectivityAdapter, dataset);
        }

        public static void ResetDataSync(string appAdapter, string connectivityAdapter, string dataset)
        {
            Run(EngineType.DataSync, EngineOperation.ResetDataSync, appAdapter, connectivityAdapter, dataset);
        }

        public static void RunBackup(string appAdapter, string connectivityAdapter, string dataset)
        {
            Run(EngineType.Backup, EngineOperation.RunBackup, appAdapter, connectivityAdapter, dataset);
        }

        private static void Run(EngineType type, EngineOperation operation, string appAdapter, string connectivityAdapter, string dataset)
        {
            new EngineLauncher(type, operation, appAdapter) { Arguments = { Dataset = dataset, ConnectivityAdapter = connectivityAdapter } }.Launch(true);
        }

        public static IList<BackupStatus> ListBackup(string appAdapter, string connectivityAdapter, string dataset)
        {
            return Use(s => ListOf(s.Backups, Key(appAdapter, connectivityAdapter, dataset))
                .Select(b => new BackupStatus { Dataset = dataset, BackupDate = b.Date, Files = b.Files.Count }).ToList(), false);
        }

        /// <summary>The backup taken at backupDate (as listed), as JSON; null when there is none.</summary>
        public static string GetBackup(string appAdapter, string connectivityAdapter, string dataset, DateTime backupDate)
        {
            return Use(s => ListOf(s.Backups, Key(appAdapter, connectivityAdapter, dataset))
                .Where(b => b.Date == backupDate).Select(b => JsonConvert.SerializeObject(b.Files, Formatting.Indented)).FirstOrDefault(), false);
        }

        /// <summary>Links the dataset to the tenant signed in for the connectivity adapter.</summary>
        public static void LinkDataset(string appAdapter, string connectivityAdapter, string dataset)
        {
            Use(s =>
            {
                s.ConnectivityConfigs.TryGetValue(connectivityAdapter, out var config);
                var tenant = (string)config?["TenantId"];
                if (string.IsNullOrEmpty(tenant))
                {
                    throw new InvalidOperationException(connectivityAdapter + " has no signed-in tenant; set its config first.");
                }
                return s.Links[Key(appAdapter, connectivityAdapter, dataset)] = tenant;
            });
        }

        /// <summary>Queues files for the dataset's next sync.</summary>
        public static void SetFileItems(string appAdapter, string dataset, IEnumerable<FileUploadItem> fileUploadItems)
        {
            Use(s =>
            {
                var queue = ListOf(s.Queues, Key(appAdapter, dataset));
                queue.AddRange(fileUploadItems);
                return queue;
            });
        }

        private static JObject PortalRequest(string passcode)
        {
            var file = Path.Combine(_folder, "sdi-portal.json");
            var requests = File.Exists(file) ? JArray.Parse(File.ReadAllText(file)) : new JArray();
            var request = requests.OfType<JObject>().FirstOrDefault(r => (string)r["passcode"] == passcode);
            if (request == null)
            {
                throw new InvalidOperationException("The passcode is not recognised.");
            }
            return (JObject)request["application"] ?? new JObject();
        }

        public static IConsentDetails SubmitPasscode(string appAdapter, string connectivityAdapter, string dataset, string passcode)
        {
            return Use(s =>
            {
                var application = PortalRequest(passcode);
                var consent = new ConsentDetails
                {
                    Passcode = passcode,
                    Dataset = dataset,
                    Application = new ConsentApplication { Name = application["name"]?.ToString(), Domain = (application["domain"] as JValue)?.Value as string },
                    Data = application
                };
                return s.Consents[Key(appAdapter, connectivityAdapter, dataset, passcode)] = consent;
            });
        }

        public static IIntegrationDetails ApproveConsent(string appAdapter, string connectivityAdapter, string dataset, string passcode)
        {
            return Use(s =>
            {
                var key = Key(appAdapter, connectivityAdapter, dataset, passcode);
                if (!s.Consents.TryGetValue(key, out var consent))
                {
                    throw new InvalidOperationException("No consent is waiting for this passcode; submit it first.");
                }
                s.Consents.Remove(key);
                var integration = new IntegrationDetails { Id = Guid.NewGuid().ToString(), Passcode = passcode, Application = consent.Data.ToObject<Dictionary<string, object>>() };
                ListOf(s.Integrations, Key(appAdapter, connectivityAdapter, dataset)).Add(integration);
                return integration;
            });
        }

        /// <summary>Declines a waiting consent or revokes the integration approved with the passcode.</summary>
        public static void RevokeConsent(string appAdapter, string connectivityAdapter, string dataset, string passcode)
        {
            Use(s =>
            {
                s.Consents.Remove(Key(appAdapter, connectivityAdapter, dataset, passcode));
                return ListOf(s.Integrations, Key(appAdapter, connectivityAdapter, dataset)).RemoveAll(i => i.Passcode == passcode);
            });
        }

        public static IEnumerable<IIntegrationDetails> GetIntegrations(string appAdapter, string connectivityAdapter, string dataset)
        {
            return Use(s => ListOf(s.Integrations, Key(appAdapter, connectivityAdapter, dataset)).Cast<IIntegrationDetails>().ToList(), false);
        }

        /// <summary>Runs the job, on this thread when waitForExit is true, else in the background.</summary>
        public void Launch(bool waitForExit)
        {
            if (waitForExit)
            {
                Use(RunJob);
            }
            else
            {
                Task.Run(() => Use(RunJob));
            }
        }

        private object RunJob(EngineStore s)
        {
            var args = Arguments;
            var status = new JobStatus
            {
                JobType = _operation == EngineOperation.ResetDataSync ? AdapterJobType.Reset : _type == EngineType.Backup ? AdapterJobType.Backup : AdapterJobType.Sync,
                Dataset = args.Dataset,
                RequiredTags = args.RequiredTags.ToList(),
                JobState = new PersistentScheduledTaskState { Status = ScheduledTaskStatus.Running, Started = DateTime.Now }
            };
            StateOf(s, _appAdapter).JobStatuses.Add(status);
            var key = Key(_appAdapter, args.ConnectivityAdapter, args.Dataset);
            var uploaded = ListOf(s.Uploaded, key);
            try
            {
                var integrations = ListOf(s.Integrations, key)
                    .Where(i => args.RequiredTags.Count == 0 || args.RequiredTags.Contains(i.Application.TryGetValue("domain", out var d) ? d as string : null)).Count();
                if (!s.Links.ContainsKey(key) && integrations == 0 && _operation != EngineOperation.ResetDataSync)
                {
                    throw new InvalidOperationException(string.Format("Dataset {0} has no link or integration with {1}{2}.", args.Dataset, args.ConnectivityAdapter,
                        args.RequiredTags.Count == 0 ? "" : " for " + string.Join(",", args.RequiredTags)));
                }
                switch (_operation)
                {
                    case EngineOperation.ResetDataSync:
                        status.JobState.Message = uploaded.Count + " uploaded file(s) cleared";
                        uploaded.Clear();
                        break;
                    case EngineOperation.RunBackup:
                        ListOf(s.Backups, key).Add(new Backup { Date = DateTime.Now, Files = uploaded.ToList() });
                        status.JobState.Message = "backup of " + uploaded.Count + " file(s)";
                        break;
                    default:
                        var queue = ListOf(s.Queues, Key(_appAdapter, args.Dataset));
                        var files = queue.Select(item => new FileInfo(item.FilePath)).ToList();
                        var missing = files.FirstOrDefault(f => !f.Exists);
                        if (missing != null)
                        {
                            throw new FileNotFoundException("A queued file is missing: " + missing.FullName);
                        }
                        uploaded.AddRange(queue.Select((item, i) => new UploadedFile { Name = item.FileName ?? files[i].Name, Length = files[i].Length, Uploaded = DateTime.Now }));
                        status.JobState.Message = string.Format("{0} file(s) uploaded, {1} integration(s)", queue.Count, integrations);
                        queue.Clear();
                        break;
                }
                status.JobState.Status = ScheduledTaskStatus.Completed;
            }
            catch (Exception ex)
            {
                status.JobState.Status = ScheduledTaskStatus.Failed;
                status.JobState.Message = ex.Message;
            }
            status.JobState.Finished = DateTime.Now;
            return status;
        }

        private class ConsentDetails : IConsentDetails
        {
            public string Passcode { get; set; }
            public string Dataset { get; set; }
            public ConsentApplication Application { get; set; }
            public JObject Data { get; set; }
        }

        private class IntegrationDetails : IIntegrationDetails
        {
            public string Id { get; set; }
            public string Passcode { get; set; }
            public Dictionary<string, object> Application { get; set; }
            IDictionary<string, object> IIntegrationDetails.Application { get { return Application; } }
        }

        private class UploadedFile
        {
            public string Name { get; set; }
            public long Length { get; set; }
            public DateTime Uploaded { get; set; }
        }

        private class Backup
        {
            public DateTime Date { get; set; }
            public List<UploadedFile> Files { get; set; }
        }

        private class EngineStore
        {
            public Dictionary<string, JToken> AppConfigs { get; set; } = new Dictionary<string, JToken>();
            public Dictionary<string, JToken> ConnectivityConfigs { get; set; } = new Dictionary<string, JToken>();
            public Dictionary<string, AdapterState> States { get; set; } = new Dictionary<string, AdapterState>();
            public Dictionary<string, string> Links { get; set; } = new Dictionary<string, string>();
            public Dictionary<string, List<FileUploadItem>> Queues { get; set; } = new Dictionary<string, List<FileUploadItem>>();
            public Dictionary<string, List<UploadedFile>> Uploaded { get; set; } = new Dictionary<string, List<UploadedFile>>();
            public Dictionary<string, List<Backup>> Backups { get; set; } = new Dictionary<string, List<Backup>>();
            public Dictionary<string, ConsentDetails> Consents { get; set; } = new Dictionary<string, ConsentDetails>();
            public Dictionary<string, List<IntegrationDetails>> Integrations { get; set; } = new Dictionary<string, List<IntegrationDetails>>();
        }
    }
}
