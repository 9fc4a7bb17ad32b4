/*
 * Relays Team Foundation version control events to the output manager as short indented messages:
 * non-fatal problems as warnings, and gets, check-ins and new pending changes as debug messages.
 * SubscriveVersionControlNotifications attaches the handlers and remembers the server, and
 * EndNotificationsSubscription detaches them from that remembered server, so it must follow a
 * subscription.
 */
using System;
using System.Linq;
using log4net;
using Microsoft.TeamFoundation.VersionControl.Client;
using SolraDex.AlyCE.ProjectGenerator.Output;

namespace SolraDex.AlyCE.ProjectGenerator.Utils
{
    public class TfsMessageHandler
    {
        private readonly IOutputManager _outputManager;
        private VersionControlServer _versionControlServer;

        public TfsMessageHandler(IOutputManager outputManager)
        {
            _outputManager = outputManager;
        }

        public void SubscriveVersionControlNotifications(VersionControlServer versionControlServer)
        {
            // A null server throws ArgumentNullException naming versionControlServer. Subscribing
            // again attaches a second set of handlers, and only the latest server is remembered
            // for unsubscribing.
            Check.NotNull(versionControlServer);
            _versionControlServer = versionControlServer;
            versionControlServer.NonFatalError += OnNonFatalError;
            versionControlServer.Getting += OnGetting;
            versionControlServer.BeforeCheckinPendingChange += OnBeforeCheckinPendingChange;
            versionControlServer.NewPendingChange += OnNewPendingChange;
        }


        void OnNonFatalError(object sender, ExceptionEventArgs e)
        {
            // Exceptions are always reported; failures are reported unless their message mentions
            // existing or other pending changes on the item or ends with "already exists.", which
            // are dropped silently.
            if (e.Exception != null)
                _outputManager.Inform("  Non-fatal exception: " + e.Exception.Message, PriorityLevel.Warning);
            else
                if (!e.Failure.Message.Contains("already has pending changes.") &&
                    !e.Failure.Message.Contains("There are other pending changes against the item") &&
                    !e.Failure.Message.EndsWith("already exists."))
                    _outputManager.Inform("  Non-fatal failure: " + e.Failure.Message, PriorityLevel.Warning);
        }

        void OnGetting(object sender, GettingEventArgs e)
        {
            _outputManager.Inform("  Getting: " + e.TargetLocalItem + ", status: " + e.Status, PriorityLevel.Debug);
        }

        void OnBeforeCheckinPendingChange(object sender, ProcessingChangeEventArgs e)
        {
            _outputManager.Inform("  Checking in " + e.PendingChange.LocalItem, PriorityLevel.Debug);
        }

        void OnNewPendingChange(object sender, PendingChangeEventArgs e)
        {
            // The change type is turned into its localized display text by the client library.
            _outputManager.Inform(
                "  Pending " +
                PendingChange.GetLocalizedStringForChangeType(e.PendingChange.ChangeType) + " on " +
                e.PendingChange.LocalItem, PriorityLevel.Debug);
        }

        public void EndNotificationsSubscription()
        {
            _versionControlServer.NonFatalError -= OnNonFatalError;
            _versionControlServer.Getting -= OnGetting;
            _versionControlServer.BeforeCheckinPendingChange -= OnBeforeCheckinPendingChange;
            _versionControlServer.NewPendingChange -= OnNewPendingChange;
        }
    }
}
