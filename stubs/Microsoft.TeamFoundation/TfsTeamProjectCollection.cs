// Stand-in for the Team Foundation Server client, written from the calls of 145's TfsService,
// TfsMessageHandler and workflows. The source control server itself is not rebuilt: the collection
// only checks that its address answers (EnsureAuthenticated sends a request with the credentials),
// and workspaces, mappings and pending changes are kept by this process on the local disk.
using System;
using System.Collections.Generic;
using System.Net;
using Microsoft.TeamFoundation.VersionControl.Client;

namespace Microsoft.TeamFoundation.Client
{
    /// <summary>
    /// A team project collection at an address, reached with the given credentials.
    /// </summary>
    public class TfsTeamProjectCollection : IDisposable
    {
        private static readonly Dictionary<string, VersionControlServer> Servers = new Dictionary<string, VersionControlServer>(StringComparer.OrdinalIgnoreCase);

        public TfsTeamProjectCollection(Uri uri) : this(uri, null) { }

        public TfsTeamProjectCollection(Uri uri, ICredentials credentials)
        {
            if (uri == null) throw new ArgumentNullException("uri");
            Uri = uri;
            Credentials = credentials;
        }

        public Uri Uri { get; private set; }
        public ICredentials Credentials { get; private set; }
        public bool HasAuthenticated { get; private set; }

        /// <summary>
        /// Sends a request to the collection address; an address that does not answer, or that
        /// refuses the credentials, throws.
        /// </summary>
        public void EnsureAuthenticated()
        {
            if (HasAuthenticated) return;
            var request = (HttpWebRequest)WebRequest.Create(Uri);
            request.Method = "GET";
            request.Timeout = 15000;
            request.Credentials = Credentials;
            try
            {
                using (request.GetResponse()) { }
            }
            catch (WebException ex)
            {
                var response = ex.Response as HttpWebResponse;
                if (response != null && (response.StatusCode == HttpStatusCode.Unauthorized || response.StatusCode == HttpStatusCode.Forbidden))
                    throw new TeamFoundationServerUnauthorizedException("Access to " + Uri + " was refused.", ex);
                if (response == null)
                    throw new TeamFoundationServiceUnavailableException("The server " + Uri + " cannot be reached: " + ex.Message, ex);
            }
            HasAuthenticated = true;
        }

        /// <summary>
        /// The version control service of the collection (one per address in this process).
        /// </summary>
        public T GetService<T>() where T : class
        {
            if (typeof(T) != typeof(VersionControlServer))
                return null;
            lock (Servers)
            {
                VersionControlServer server;
                if (!Servers.TryGetValue(Uri.AbsoluteUri, out server))
                {
                    server = new VersionControlServer(this);
                    Servers.Add(Uri.AbsoluteUri, server);
                }
                return server as T;
            }
        }

        public void Dispose() { }
    }

    public class TeamFoundationServerUnauthorizedException : Exception
    {
        public TeamFoundationServerUnauthorizedException(string message, Exception inner) : base(message, inner) { }
    }

    public class TeamFoundationServiceUnavailableException : Exception
    {
        public TeamFoundationServiceUnavailableException(string message, Exception inner) : base(message, inner) { }
    }
}
