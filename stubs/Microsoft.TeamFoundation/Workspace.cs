// Stand-in for the Team Foundation version control client (see TfsTeamProjectCollection.cs).
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;

namespace Microsoft.TeamFoundation.VersionControl.Client
{
    /// <summary>
    /// A workspace: server folders mapped to local folders, and the changes pended in them. The
    /// pended changes are checked in by clearing them; no server keeps their content.
    /// </summary>
    public class Workspace
    {
        private readonly List<WorkingFolder> _folders = new List<WorkingFolder>();
        private readonly List<PendingChange> _pendingChanges = new List<PendingChange>();
        private bool _deleted;

        internal Workspace(VersionControlServer server, string name, string owner, string comment, string computer)
        {
            VersionControlServer = server;
            Name = name;
            OwnerName = owner;
            Comment = comment;
            Computer = computer;
        }

        public VersionControlServer VersionControlServer { get; private set; }
        public string Name { get; private set; }
        public string OwnerName { get; private set; }
        public string Comment { get; private set; }
        public string Computer { get; private set; }

        public WorkingFolder[] Folders
        {
            get { lock (_folders) return _folders.ToArray(); }
        }

        public void Refresh()
        {
            CheckNotDeleted();
        }

        public void Map(string serverItem, string localItem)
        {
            CheckNotDeleted();
            var local = LocalPath(localItem);
            lock (_folders)
            {
                _folders.RemoveAll(f => string.Equals(f.ServerItem.TrimEnd('/'), serverItem.TrimEnd('/'), StringComparison.OrdinalIgnoreCase));
                _folders.Add(new WorkingFolder(serverItem, local));
            }
        }

        /// <summary>
        /// The server path of a local path under a mapped folder; an unmapped path throws.
        /// </summary>
        public string GetServerItemForLocalItem(string localItem)
        {
            var local = LocalPath(localItem).TrimEnd(Path.DirectorySeparatorChar);
            lock (_folders)
            {
                foreach (var folder in _folders.OrderByDescending(f => f.LocalItem.Length))
                {
                    var root = folder.LocalItem.TrimEnd(Path.DirectorySeparatorChar);
                    if (string.Equals(local, root, StringComparison.OrdinalIgnoreCase))
                        return folder.ServerItem.TrimEnd('/');
                    if (local.StartsWith(root + Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase))
                        return folder.ServerItem.TrimEnd('/') + "/" + local.Substring(root.Length + 1).Replace(Path.DirectorySeparatorChar, '/');
                }
            }
            throw new ItemNotMappedException("There is no working folder mapping for " + localItem + ".");
        }

        /// <summary>
        /// Brings the mapped folders under the request's path up to date. No server holds content
        /// here, so nothing is downloaded; the mapped local folders are created.
        /// </summary>
        public GetStatus Get(GetRequest request, GetOptions options)
        {
            CheckNotDeleted();
            var status = new GetStatus();
            lock (_folders)
            {
                foreach (var folder in _folders.Where(f => f.ServerItem.StartsWith(request.ItemSpec.Item.TrimEnd('/'), StringComparison.OrdinalIgnoreCase)
                                                          || request.ItemSpec.Item.StartsWith(f.ServerItem.TrimEnd('/'), StringComparison.OrdinalIgnoreCase)))
                {
                    Directory.CreateDirectory(folder.LocalItem);
                }
            }
            return status;
        }

        public int PendEdit(string[] paths, RecursionType recursion, string fileType, LockLevel lockLevel)
        {
            return Pend(paths, recursion == RecursionType.None ? SearchOption.TopDirectoryOnly : SearchOption.AllDirectories, ChangeType.Edit, true);
        }

        public int PendAdd(string[] paths, bool recursive, string fileType, LockLevel lockLevel)
        {
            return Pend(paths, recursive ? SearchOption.AllDirectories : SearchOption.TopDirectoryOnly, ChangeType.Add, false);
        }

        /// <summary>
        /// Pends the change on each file of the paths (a folder stands for its files); an edit also
        /// makes the file writable. A path outside the mappings is reported as a non-fatal error.
        /// </summary>
        private int Pend(IEnumerable<string> paths, SearchOption option, ChangeType changeType, bool makeWritable)
        {
            CheckNotDeleted();
            var count = 0;
            foreach (var path in paths)
            {
                var local = LocalPath(path);
                var files = Directory.Exists(local) ? Directory.GetFiles(local, "*", option) : new[] { local };
                foreach (var file in files)
                {
                    string serverItem;
                    try
                    {
                        serverItem = GetServerItemForLocalItem(file);
                    }
                    catch (ItemNotMappedException ex)
                    {
                        VersionControlServer.OnNonFatalError(new ExceptionEventArgs(ex, null));
                        continue;
                    }
                    var fileLocal = LocalPath(file);
                    PendingChange change;
                    lock (_pendingChanges)
                    {
                        if (_pendingChanges.Any(c => string.Equals(c.LocalItem, fileLocal, StringComparison.OrdinalIgnoreCase)))
                        {
                            VersionControlServer.OnNonFatalError(new ExceptionEventArgs(null, new Failure(serverItem + " already has pending changes.")));
                            continue;
                        }
                        change = new PendingChange(serverItem, fileLocal, changeType);
                        _pendingChanges.Add(change);
                    }
                    if (makeWritable && File.Exists(fileLocal))
                        File.SetAttributes(fileLocal, File.GetAttributes(fileLocal) & ~FileAttributes.ReadOnly);
                    VersionControlServer.OnNewPendingChange(new PendingChangeEventArgs(this, change));
                    count++;
                }
            }
            return count;
        }

        public PendingChange[] GetPendingChanges()
        {
            lock (_pendingChanges)
                return _pendingChanges.ToArray();
        }

        public PendingChange[] GetPendingChanges(string item, RecursionType recursion)
        {
            var root = LocalPath(item).TrimEnd(Path.DirectorySeparatorChar);
            lock (_pendingChanges)
            {
                return _pendingChanges.Where(c => string.Equals(c.LocalItem, root, StringComparison.OrdinalIgnoreCase)
                                                  || (recursion != RecursionType.None && c.LocalItem.StartsWith(root + Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase)))
                                      .ToArray();
            }
        }

        /// <summary>
        /// The changes pended here are never in conflict: no other workspace changes the items.
        /// </summary>
        public Conflict[] QueryConflicts(string[] pathFilters, bool recursive)
        {
            CheckNotDeleted();
            return new Conflict[0];
        }

        /// <summary>
        /// Checks in the given changes; returns the new changeset number.
        /// </summary>
        public int CheckIn(PendingChange[] changes, string comment)
        {
            CheckNotDeleted();
            var checkedIn = 0;
            foreach (var change in changes)
            {
                VersionControlServer.OnBeforeCheckinPendingChange(new ProcessingChangeEventArgs(change));
                lock (_pendingChanges)
                {
                    if (_pendingChanges.Remove(change))
                        checkedIn++;
                }
            }
            return checkedIn == 0 ? 0 : Interlocked.Increment(ref _lastChangeset);
        }

        private static int _lastChangeset;

        public bool Delete()
        {
            if (_deleted) return false;
            _deleted = true;
            VersionControlServer.RemoveWorkspace(this);
            return true;
        }

        /// <summary>
        /// Full local path; the backslashes of Windows paths count as separators.
        /// </summary>
        private static string LocalPath(string path)
        {
            return Path.GetFullPath(path.Replace('\\', Path.DirectorySeparatorChar));
        }

        private void CheckNotDeleted()
        {
            if (_deleted) throw new InvalidOperationException("The workspace " + Name + " was deleted.");
        }
    }

    public class WorkingFolder
    {
        public WorkingFolder(string serverItem, string localItem)
        {
            ServerItem = serverItem;
            LocalItem = localItem;
        }

        public string ServerItem { get; private set; }
        public string LocalItem { get; private set; }
    }

    public class PendingChange
    {
        internal PendingChange(string serverItem, string localItem, ChangeType changeType)
        {
            ServerItem = serverItem;
            LocalItem = localItem;
            ChangeType = changeType;
        }

        public string ServerItem { get; private set; }
        public string LocalItem { get; private set; }
        public ChangeType ChangeType { get; private set; }

        public static string GetLocalizedStringForChangeType(ChangeType changeType)
        {
            return changeType.ToString().ToLowerInvariant();
        }
    }

    public class Conflict
    {
        public string ServerPath { get; set; }
    }

    public class GetRequest
    {
        public GetRequest(string item, RecursionType recursionType, VersionSpec versionSpec)
        {
            ItemSpec = new ItemSpec(item, recursionType);
            VersionSpec = versionSpec;
        }

        public ItemSpec ItemSpec { get; private set; }
        public VersionSpec VersionSpec { get; private set; }
    }

    public class GetStatus
    {
        public int NumOperations { get; internal set; }
        public int NumFailures { get; internal set; }
        public int NumConflicts { get; internal set; }
        public bool NoActionNeeded { get { return NumOperations == 0; } }

        public override string ToString()
        {
            return string.Format("{0} operations, {1} failures, {2} conflicts", NumOperations, NumFailures, NumConflicts);
        }
    }

    public class ItemNotMappedException : Exception
    {
        public ItemNotMappedException(string message) : base(message) { }
    }

    public class Failure
    {
        public Failure(string message)
        {
            Message = message;
        }

        public string Message { get; private set; }
    }

    public delegate void ExceptionEventHandler(object sender, ExceptionEventArgs e);
    public delegate void GettingEventHandler(object sender, GettingEventArgs e);
    public delegate void ProcessingChangeEventHandler(object sender, ProcessingChangeEventArgs e);
    public delegate void PendingChangeEventHandler(object sender, PendingChangeEventArgs e);

    public class ExceptionEventArgs : EventArgs
    {
        public ExceptionEventArgs(Exception exception, Failure failure)
        {
            Exception = exception;
            Failure = failure;
        }

        public Exception Exception { get; private set; }
        public Failure Failure { get; private set; }
    }

    public class GettingEventArgs : EventArgs
    {
        public GettingEventArgs(string targetLocalItem, OperationStatus status)
        {
            TargetLocalItem = targetLocalItem;
            Status = status;
        }

        public string TargetLocalItem { get; private set; }
        public OperationStatus Status { get; private set; }
    }

    public enum OperationStatus
    {
        Getting,
        Replacing,
        Deleting
    }

    public class ProcessingChangeEventArgs : EventArgs
    {
        public ProcessingChangeEventArgs(PendingChange pendingChange)
        {
            PendingChange = pendingChange;
        }

        public PendingChange PendingChange { get; private set; }
    }

    public class PendingChangeEventArgs : EventArgs
    {
        public PendingChangeEventArgs(Workspace workspace, PendingChange pendingChange)
        {
            Workspace = workspace;
            PendingChange = pendingChange;
        }

        public Workspace Workspace { get; private set; }
        public PendingChange PendingChange { get; private set; }
    }
}
