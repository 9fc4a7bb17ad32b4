// Stand-in for the Team Foundation version control client (see TfsTeamProjectCollection.cs).
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using Microsoft.TeamFoundation.Client;

namespace Microsoft.TeamFoundation.VersionControl.Client
{
    /// <summary>
    /// Version control service of a collection: workspaces, labels and the change notifications.
    /// </summary>
    public class VersionControlServer
    {
        private readonly List<Workspace> _workspaces = new List<Workspace>();
        private readonly List<VersionControlLabel> _labels = new List<VersionControlLabel>();

        internal VersionControlServer(TfsTeamProjectCollection collection)
        {
            TeamProjectCollection = collection;
        }

        public TfsTeamProjectCollection TeamProjectCollection { get; private set; }

        /// <summary>
        /// The user of the collection's credentials, else the user running the process.
        /// </summary>
        public string AuthorizedUser
        {
            get
            {
                var credential = TeamProjectCollection.Credentials as NetworkCredential;
                if (credential != null && !string.IsNullOrEmpty(credential.UserName))
                    return string.IsNullOrEmpty(credential.Domain) ? credential.UserName : credential.Domain + "\\" + credential.UserName;
                return Environment.UserName;
            }
        }

        public event ExceptionEventHandler NonFatalError;
        public event GettingEventHandler Getting;
        public event ProcessingChangeEventHandler BeforeCheckinPendingChange;
        public event PendingChangeEventHandler NewPendingChange;

        public TeamProject GetTeamProject(string projectName)
        {
            return new TeamProject(projectName, this);
        }

        public Workspace CreateWorkspace(string name, string owner, string comment)
        {
            lock (_workspaces)
            {
                if (_workspaces.Any(w => string.Equals(w.Name, name, StringComparison.OrdinalIgnoreCase) && string.Equals(w.OwnerName, owner, StringComparison.OrdinalIgnoreCase)))
                    throw new InvalidOperationException("The workspace " + name + ";" + owner + " already exists.");
                var workspace = new Workspace(this, name, owner, comment, Dns.GetHostName());
                _workspaces.Add(workspace);
                return workspace;
            }
        }

        /// <summary>
        /// Workspaces by name, owner and computer; a null filter matches all.
        /// </summary>
        public Workspace[] QueryWorkspaces(string workspaceName, string workspaceOwner, string computer)
        {
            lock (_workspaces)
            {
                return _workspaces.Where(w => (workspaceName == null || string.Equals(w.Name, workspaceName, StringComparison.OrdinalIgnoreCase))
                                              && (workspaceOwner == null || string.Equals(w.OwnerName, workspaceOwner, StringComparison.OrdinalIgnoreCase))
                                              && (computer == null || string.Equals(w.Computer, computer, StringComparison.OrdinalIgnoreCase)))
                                  .ToArray();
            }
        }

        public LabelResult[] CreateLabel(VersionControlLabel label, LabelItemSpec[] items, LabelChildOption options)
        {
            if (label == null) throw new ArgumentNullException("label");
            lock (_labels)
            {
                var existing = _labels.FirstOrDefault(l => string.Equals(l.Name, label.Name, StringComparison.OrdinalIgnoreCase));
                if (existing != null && options == LabelChildOption.Fail)
                    throw new InvalidOperationException("The label " + label.Name + " already exists.");
                if (existing != null && options == LabelChildOption.Replace)
                    _labels.Remove(existing);
                if (existing == null || options == LabelChildOption.Replace)
                    _labels.Add(label);
                (existing != null && options == LabelChildOption.Merge ? existing : label).Items.AddRange(items);
            }
            return new[] { new LabelResult(label.Name, label.Scope) };
        }

        public VersionControlLabel[] QueryLabels(string labelName)
        {
            lock (_labels)
                return _labels.Where(l => labelName == null || string.Equals(l.Name, labelName, StringComparison.OrdinalIgnoreCase)).ToArray();
        }

        internal void RemoveWorkspace(Workspace workspace)
        {
            lock (_workspaces)
                _workspaces.Remove(workspace);
        }

        internal void OnNonFatalError(ExceptionEventArgs e)
        {
            var handler = NonFatalError;
            if (handler != null) handler(this, e);
        }

        internal void OnGetting(GettingEventArgs e)
        {
            var handler = Getting;
            if (handler != null) handler(this, e);
        }

        internal void OnBeforeCheckinPendingChange(ProcessingChangeEventArgs e)
        {
            var handler = BeforeCheckinPendingChange;
            if (handler != null) handler(this, e);
        }

        internal void OnNewPendingChange(PendingChangeEventArgs e)
        {
            var handler = NewPendingChange;
            if (handler != null) handler(this, e);
        }
    }

    public class TeamProject
    {
        internal TeamProject(string name, VersionControlServer server)
        {
            Name = name;
            VersionControlServer = server;
            ServerItem = "$/" + name;
        }

        public string Name { get; private set; }
        public string ServerItem { get; private set; }
        public VersionControlServer VersionControlServer { get; private set; }
    }

    /// <summary>
    /// The cache of workspace information on this machine.
    /// </summary>
    public class Workstation
    {
        private static readonly Workstation Instance = new Workstation();

        public static Workstation Current
        {
            get { return Instance; }
        }

        /// <summary>
        /// The workspaces are kept by this process, so the cache is always up to date.
        /// </summary>
        public void EnsureUpdateWorkspaceInfoCache(VersionControlServer sourceControl, string ownerName)
        {
            if (sourceControl == null) throw new ArgumentNullException("sourceControl");
        }
    }

    public class VersionControlLabel
    {
        public VersionControlLabel(VersionControlServer versionControlServer, string name, string owner, string scope, string comment)
        {
            Name = name;
            OwnerName = owner;
            Scope = scope;
            Comment = comment;
            Items = new List<LabelItemSpec>();
        }

        public string Name { get; private set; }
        public string OwnerName { get; private set; }
        public string Scope { get; private set; }
        public string Comment { get; private set; }
        public List<LabelItemSpec> Items { get; private set; }
    }

    public class LabelItemSpec
    {
        public LabelItemSpec(ItemSpec itemSpec, VersionSpec version, bool exclude)
        {
            ItemSpec = itemSpec;
            Version = version;
            Exclude = exclude;
        }

        public ItemSpec ItemSpec { get; private set; }
        public VersionSpec Version { get; private set; }
        public bool Exclude { get; private set; }
    }

    public class LabelResult
    {
        public LabelResult(string label, string scope)
        {
            Label = label;
            Scope = scope;
        }

        public string Label { get; private set; }
        public string Scope { get; private set; }
    }

    public enum LabelChildOption
    {
        Fail,
        Replace,
        Merge
    }

    public class ItemSpec
    {
        public ItemSpec(string item, RecursionType recursionType)
        {
            Item = item;
            RecursionType = recursionType;
        }

        public string Item { get; private set; }
        public RecursionType RecursionType { get; private set; }
    }

    public enum RecursionType
    {
        None,
        OneLevel,
        Full
    }

    public enum LockLevel
    {
        None,
        Checkin,
        CheckOut,
        Unchanged
    }

    [Flags]
    public enum GetOptions
    {
        None = 0,
        Overwrite = 1,
        GetAll = 2,
        Preview = 4,
        Remap = 8
    }

    [Flags]
    public enum ChangeType
    {
        None = 1,
        Add = 2,
        Edit = 4,
        Encoding = 8,
        Rename = 16,
        Delete = 32,
        Undelete = 64,
        Branch = 128,
        Merge = 256,
        Lock = 512
    }
}
