namespace SolraDex.AlyCE.ProjectGenerator.Services
{
    using System;
    using System.Linq;
    using System.Net;
    using System.Threading.Tasks;

    using Exceptions;

    using IO;

    using log4net;

    using Microsoft.TeamFoundation.Client;
    using Microsoft.TeamFoundation.VersionControl.Client;
    using Model;

    /// <summary>
    /// Various Team Foundation Server methods
    /// </summary>
    public static class TfsService
    {
        #region Tfs helper methods

        /// <summary>
        /// Get instance of TfsTeamProjectCollection with network credentials
        /// </summary>
        /// <param name="uri">TFS base URi</param>
        /// <param name="credentials">credentials</param>
        /// <returns>TfsTeamProjectCollection instance</returns>
        private static TfsTeamProjectCollection GetTeamProjectCollectionInternal(Uri uri, ICredentials credentials)
        {
            var tpc = new TfsTeamProjectCollection(uri, credentials);

            // Authenticates now, so a bad server or bad credentials fail here and not on the first
            // service call.
            tpc.EnsureAuthenticated();

            return tpc;
        }

        /// <summary>
        /// Return TFS Collection instance. Different credentials are applied specified by connection request mode
        /// </summary>
        /// <param name="uri">TFS base URi</param>
        /// <param name="request">Connection request to TFS</param>
        /// <exception cref="ArgumentOutOfRangeException">Unknown mode</exception>
        /// <returns>TFS Collection instance</returns>
        public static TfsTeamProjectCollection GetTeamProjectCollection(Uri uri, TfsConnectionRequest request)
        {
            // The anonymous mode builds the collection without credentials, and every mode
            // authenticates before returning.
            switch (request.ConnectionMode)
            {
                case TfsConnectionMode.None:
                    var tpc = new TfsTeamProjectCollection(uri);
                    tpc.EnsureAuthenticated();
                    return tpc;
                case TfsConnectionMode.WindowsLogin:
                    return GetTeamProjectCollectionInternal(uri, GetDefaultCredential());
                case TfsConnectionMode.CustomLogin:
                    return GetTeamProjectCollectionInternal(uri, GetNetworkCredential(request.UserInfo));
            }

            // Reached only for a mode value the switch does not handle.
            throw new ArgumentOutOfRangeException("request", request.ConnectionMode, "Unexpected connection mode");
        }

        /// <summary>
        /// Create network credentials from generation user informatoin
        /// </summary>
        /// <param name="userInfo">Generation user information</param>
        /// <returns>Network credential instance</returns>
        private static ICredentials GetNetworkCredential(TfsUserInfo userInfo)
        {
            return new NetworkCredential(userInfo.UserName, userInfo.Password, userInfo.Domain);
        }

        /// <summary>
        /// Return the default credentials filled by system
        /// </summary>
        /// <returns>Default credentials</returns>
        private static ICredentials GetDefaultCredential()
        {
            return CredentialCache.DefaultCredentials;
        }

        /// <summary>
        /// Return TFS Collections instance. Using differents credentials specified by connection request mode
        /// </summary>
        /// <param name="request">Connection request to TFS</param>
        /// <returns>Fully initialized TFS Collection instance</returns>
        public static TfsTeamProjectCollection GetTeamProjectCollection(TfsConnectionRequest request)
        {
            var constructedUri = new Uri(string.Format("{0}/{1}", request.Server.TrimEnd('/'),
                                                       request.ProjectCollection.TrimStart('/')));

            return GetTeamProjectCollection(constructedUri, request);
        }

        /// <summary>
        /// Get version control server instance of specified TFS Collection and Project
        /// </summary>
        /// <param name="tpc">Team project collection</param>
        /// <param name="projectName">Team project name</param>
        /// <returns>Version control instance</returns>
        public static VersionControlServer GetVersionControlServer(TfsTeamProjectCollection tpc, string projectName)
        {
            return tpc.GetService<VersionControlServer>().GetTeamProject(projectName).VersionControlServer;
        }

        /// <summary>
        /// Create workspace from given version control and workspace name
        /// </summary>
        /// <param name="vcs">Version control server server</param>
        /// <param name="workspaceName">Name of new workspace</param>
        /// <returns>New workspace instance</returns>
        public static Workspace CreateWorkspace(VersionControlServer vcs, string workspaceName)
        {
            // The workspace is owned by the authorized user; the comment records the local date
            // and that user.
            return
                vcs.CreateWorkspace(workspaceName, vcs.AuthorizedUser,
                                    string.Format("Workspace created for build on {0} by {1}", DateTime.Now.ToShortDateString(),
                                                  vcs.AuthorizedUser));
        }

        /// <summary>
        /// Return workspaces by given name
        /// </summary>
        /// <param name="vcs">Version Control Server</param>
        /// <param name="workspaceName">Name of requested workspace</param>
        /// <returns>Found workspaces array</returns>
        public static Workspace[] GetWorkspaces(VersionControlServer vcs, string workspaceName)
        {
            // The query is limited to workspaces of the authorized user on this machine.
            return vcs.QueryWorkspaces(workspaceName, vcs.AuthorizedUser, Dns.GetHostName());
        }

        /// <summary>
        /// Return ready for map machine workspace by given Version Control Server
        /// </summary>
        /// <param name="vcs">Version Control Server</param>
        /// <param name="workingWorkspace">Workspace name.</param>
        /// <returns>Workspace instance</returns>
        public static Workspace GetDefaultWorkspace(VersionControlServer vcs, string workingWorkspace = null)
        {
            // With no name given, the workspace is expected to be named after the host.
            var machineWorkspaceName = string.IsNullOrEmpty(workingWorkspace) ? Dns.GetHostName() : workingWorkspace;
            Workspace[] workspaces = GetWorkspaces(vcs, machineWorkspaceName);
            // Returns null both when nothing matches and when the name is ambiguous, so the caller
            // cannot tell these apart.
            if (workspaces.Length == 0 || workspaces.Length > 1) return null;
            return workspaces[0];
        }

        /// <summary>
        /// Joins paths specific for source control systems
        /// </summary>
        /// <param name="projectName">Team project name</param>
        /// <param name="branchName">Branch name</param>
        /// <param name="paths">concatenated elements of path</param>
        /// <returns>server path</returns>
        public static string GetServerPath(string projectName, string branchName, params string[] paths)
        {
            // The base keeps a trailing slash, which the first appended segment trims away; with
            // no segments it is returned as is, e.g. "$/Proj/Main/".
            var rawPath = !string.IsNullOrEmpty(branchName)
                              ? string.Format("$/{0}/{1}/", projectName.Trim('/'), branchName.Trim('/'))
                              : string.Format("$/{0}/", projectName.Trim('/'));

            // Each step trims the slashes at both ends of the current path and of the segment,
            // e.g. ("Proj","Main","src","a.cs") gives "$/Proj/Main/src/a.cs".
            return paths.Aggregate(rawPath,
                                   (current, path) => string.Format("{0}/{1}", current.Trim('/'), path.Trim('/')));
        }

        /// <summary>
        /// Map workspace on specified local path and branch
        /// </summary>
        /// <param name="workspace">Workspace to map</param>
        /// <param name="mapToFolder">Folder where to map</param>
        /// <param name="projectName">Team project name </param>
        /// <param name="branchName">Branch name</param>
        /// <returns>Server path</returns>
        public static string MapWorkspace(Workspace workspace, string mapToFolder, string projectName, string branchName = null)
        {
            // The server path is built with no segments, so it ends in a slash.
            var serverPath = GetServerPath(projectName, branchName);

            // The local layout mirrors the server path: folder\project\branch, or folder\project
            // when no branch is given.
            if (!string.IsNullOrEmpty(branchName))
                mapToFolder = string.Format("{0}\\{1}\\{2}", mapToFolder.TrimEnd('\\'), projectName.Trim('\\'), branchName.TrimStart('\\'));
            else
                mapToFolder = string.Format("{0}\\{1}", mapToFolder.TrimEnd('\\'), projectName.Trim('\\'));

            // if the folder already exists we have to delete it so that the mapping doesn't exist
            if (FileUtils.ExistLocation(mapToFolder))
                FileUtils.Delete(mapToFolder);

            // bind the TFS folder with the local drive on which you want to get and/or map the files
            workspace.Map(serverPath, mapToFolder);

            return serverPath;
        }

        /// <summary>
        /// Download sources from server by given parameters
        /// </summary>
        /// <param name="workspace">Version control server instance</param>
        /// <param name="serverPath">server path</param>
        /// <param name="versionSpec">version specification</param>
        /// <param name="overWrite">download the source even if it exists on the local machine</param>
        /// <returns>GetStatus instance</returns>
        public static GetStatus GetSources(Workspace workspace, string serverPath, VersionSpec versionSpec, bool overWrite = false)
        {
            var request = new GetRequest(serverPath, RecursionType.Full, versionSpec);

            var flag = GetOptions.None;

            // Without overwrite only changed items are fetched; with it every item is fetched
            // again and local writable files are replaced.
            if (overWrite) flag = GetOptions.GetAll | GetOptions.Overwrite;

            return workspace.Get(request, flag);
        }

        /// <summary>
        /// Try to checkout files by given paths
        /// </summary>
        /// <param name="workspace">Workspace where to pend the edit</param>
        /// <param name="paths">Files paths</param>
        /// <returns>Number of processed files</returns>
        public static int CheckOut(Workspace workspace, string[] paths)
        {
            return CheckOut(workspace, paths, null);
        }

        /// <summary>
        /// Try to checkout files by given paths
        /// </summary>
        /// <param name="workspace">Workspace where to pend the edit</param>
        /// <param name="paths">Files paths</param>
        /// <param name="exclusions">Exclusions</param>
        /// <returns>Number of processed files</returns>
        public static int CheckOut(Workspace workspace, string[] paths, string exclusions)
        {
            // A missing workspace is treated as nothing to do and gives 0, not an error.
            if (workspace == null)
                return 0;

            int result;
            // With exclusions given, only .cs files whose full path does not contain the exclusion
            // text, compared without case, are checked out.
            if (exclusions != null)
            {
                var filesToCheckout = paths.SelectMany(p => FileUtils.GetFiles(p, true, "*.cs"))
                                          .Where(f => f.IndexOf(exclusions, StringComparison.OrdinalIgnoreCase) < 0)
                                          .ToArray();
                // The list already holds single files, so no recursion is used.
                result = workspace.PendEdit(filesToCheckout, RecursionType.None, null, LockLevel.None);
            }
            else
            {
                result = workspace.PendEdit(paths, RecursionType.Full, null, LockLevel.None);
            }

            return result;
        }

        /// <summary>
        /// Checkout item by paths
        /// </summary>
        /// <param name="workspace">Workspace where to pend the edit</param>
        /// <param name="paths">array of file paths</param>
        /// <returns>Number of processed files</returns>
        public static Task<int> CheckOutAsync(Workspace workspace, string[] paths)
        {
            if (workspace != null)
                return Task.Run(() => workspace.PendEdit(paths, RecursionType.Full, null, LockLevel.CheckOut));
            return Task.FromResult(0);
        }

        /// <summary>
        /// Asynchronously add pending items by paths
        /// </summary>
        /// <param name="workspace">Workspace where to pend the add</param>
        /// <param name="paths">array of file paths</param>
        /// <param name="recursive">flag with recursive traversal of paths</param>
        /// <returns>Number of processed files</returns>
        public static Task<int> AddPendingAsync(Workspace workspace, string[] paths, bool recursive = false)
        {
            // The task is returned, so the caller can wait for it and see its exceptions.
            if (workspace != null)
                return Task.Run(() => workspace.PendAdd(paths, recursive, null, LockLevel.Checkin));
            return Task.FromResult(0);
        }

        /// <summary>
        /// Add pending items by paths
        /// </summary>
        /// <param name="workspace">Workspace where to pend the add</param>
        /// <param name="paths">array of file paths</param>
        /// <param name="recursive">flag with recursive traversal of paths</param>
        public static int AddPending(Workspace workspace, string[] paths, bool recursive = false)
        {
            if (workspace == null)
                return 0;
            // Added items get a check-in lock.
            return workspace.PendAdd(paths, recursive, null, LockLevel.Checkin);
        }

        /// <summary>
        /// Check In files by given local path. Throw TfsConflictException if some conflict was found
        /// </summary>
        /// <param name="workspace">Workspace where to pend the edit</param>
        /// <param name="localPath">Local path from where pend changes</param>
        /// <exception cref="TfsConflictException">Some conflict was found</exception>
        /// <returns>Number of processed files</returns>
        public static int CheckIn(Workspace workspace, string localPath)
        {
            // Conflicts are checked first so that nothing is committed while any conflict under
            // the path is open.
            var newConflicts = workspace.QueryConflicts(new[] {localPath}, true);
            if (newConflicts.Any())
            {
                throw new TfsConflictException("Cannot check-in files because some conflicts were found.");
            }

            var changes = workspace.GetPendingChanges(localPath, RecursionType.Full);
            // Checking in an empty change set is skipped, and 0 is returned.
            if (changes.Length != 0)
                return workspace.CheckIn(changes, string.Format("Checking in files on {0}", DateTime.Now.ToShortDateString()));
            return 0;
        }

        /// <summary>
        /// Check In files
        /// </summary>
        /// <param name="workspace">Workspace where to pend the edit</param>
        /// <exception cref="TfsConflictException">Some conflict was found</exception>
        /// <returns>Number of processed files</returns>
        public static int CheckIn(Workspace workspace)
        {
            // Conflicts are looked for across the whole repository root, not just one path.
            var newConflicts = workspace.QueryConflicts(new[] {"$/"}, true);
            if (newConflicts.Any())
            {
                throw new TfsConflictException("Cannot check-in files because some conflicts were found.");
            }

            // Takes every pending change in the workspace, including ones not made by this tool.
            PendingChange[] changes = workspace.GetPendingChanges();
            if (changes.Length != 0)
                return workspace.CheckIn(changes, string.Format("Checking in files on {0}", DateTime.Now.ToShortDateString()));
            return 0;
        }

        /// <summary>
        /// Create label on server
        /// </summary>
        /// <param name="vcs">Version Control Server</param>
        /// <param name="path">Target path on server</param>
        /// <param name="name">Label name</param>
        /// <param name="comment">Label comment</param>
        public static void CreateLabel(VersionControlServer vcs, string path, string name, string comment)
        {
            var vcl = new VersionControlLabel(vcs, name, vcs.AuthorizedUser, path, comment);

            var spec = new ItemSpec(path, RecursionType.Full);

            // The label covers the path recursively at the latest version, and Merge keeps items
            // already under the label.
            vcs.CreateLabel(vcl, new[] { new LabelItemSpec(spec, VersionSpec.Latest, false) }, LabelChildOption.Merge);
        }

        #endregion
    }
}
