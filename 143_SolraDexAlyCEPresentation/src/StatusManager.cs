/*
 * Holds one IStatus for each allowed AvailableStatus, built by StatusesFactory at construction,
 * and offers start, stop and description operations keyed by status kind. Most operations first
 * check through DBCBehaviour that the kind was allowed and throw PreconditionFailedException if it
 * was not. An error can also be raised as an ErrorStatusException whose restore action stops the
 * Error status.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace SolraDex.AlyCE.Presentation
{
    public class StatusManager : IStatusManager
    {
        protected DBCBehaviour DBCBehaviour { get; set; }

        protected IDictionary<AvailableStatus, IStatus> Statuses { get; set; }

        protected StatusManager(IEnumerable<AvailableStatus> allowedStatuses)
        {
            InitializeDBC();

            DBCBehaviour.EnsurePrecondition("Constructor arguments", () => allowedStatuses != null);

            // occorre fare prima l'allowed!! Servono in Statuses
            InitializeAllowedStatuses(allowedStatuses);
            InitializeStatuses(allowedStatuses);
            DBCBehaviour.EnsureInvariants();
        }

        public static StatusManager Create(IEnumerable<AvailableStatus> allowedStatuses)
        {
            return new StatusManager(allowedStatuses);
        }

        public static StatusManager CreateWithEveryAllowedStatus()
        {
            // Every enum value becomes allowed, so StatusesFactory must handle each one; any kind
            // other than Error or Load makes construction throw NotImplementedException.
            return new StatusManager(Enum.GetValues(typeof(AvailableStatus)).OfType<AvailableStatus>());
        }

        private void InitializeDBC()
        {
            DBCBehaviour = DBCBehaviour.Create();
            DBCBehaviour.DeclareInvariant(() => Statuses != null);
            DBCBehaviour.DeclareInvariant(() => AllowedStatuses != null);
            // Every key must be an allowed kind. Because Statuses is built from the same sequence,
            // this holds after construction. That sequence is stored as given and enumerated again
            // on each check.
            DBCBehaviour.DeclareInvariant(() => Statuses.Keys.All(s => AllowedStatuses.Contains(s)));
        }

        #region initialization

        private void InitializeAllowedStatuses(IEnumerable<AvailableStatus> allowedStatuses)
        {
            AllowedStatuses = allowedStatuses;
        }

        private void InitializeStatuses(IEnumerable<AvailableStatus> allowedStatuses)
        {
            Statuses = new Dictionary<AvailableStatus, IStatus>();

            foreach (var s in allowedStatuses)
            {
                // Indexer assignment, so a duplicate kind in the input replaces its earlier status
                // object.
                Statuses[s] = StatusesFactory.CreateWithDefaults(s);
            }
        }

        #endregion

        #region properties

        public IEnumerable<AvailableStatus> AllowedStatuses
        {
            get;
            protected set;
        }

        #endregion

        #region methods

        public void StartError()
        {
            // Takes no message, so the Error status starts with its default "Got an error" text.
            RaiseError(null, false);
        }

        public void StartError(string message)
        {
            DBCBehaviour.EnsurePrecondition("Argument message correctness", () => !string.IsNullOrEmpty(message));

            RaiseError(message, false);
        }

        public void StartErrorWithException(string message)
        {
            DBCBehaviour.EnsurePrecondition("Argument message correctness", () => !string.IsNullOrEmpty(message));

            RaiseError(message, true);
        }

        public void StopError()
        {
            EnsureStatusPrecondition(AvailableStatus.Error);

            // Stopping resets the description to the status's not-started text, which is empty for
            // both Error and Load.
            Statuses[AvailableStatus.Error].Stop();
        }

        public void StartLoading(string message)
        {
            EnsureStatusPrecondition(AvailableStatus.Load);
            DBCBehaviour.EnsurePrecondition("Argument message correctness", () => !string.IsNullOrEmpty(message));

            Statuses[AvailableStatus.Load].Start(message);
        }

        public void StartLoading()
        {
            EnsureStatusPrecondition(AvailableStatus.Load);

            Statuses[AvailableStatus.Load].Start();
        }

        public void StopLoading()
        {
            EnsureStatusPrecondition(AvailableStatus.Load);

            Statuses[AvailableStatus.Load].Stop();
        }

        public bool IsStarted(AvailableStatus status)
        {
            EnsureStatusPrecondition(status);

            return Statuses[status].IsStarted;
        }

        /// <summary>
        /// Unlike the other lookups, this skips the availability check, so a kind that is not
        /// allowed throws KeyNotFoundException from the dictionary.
        /// </summary>
        public string GetDescription(AvailableStatus status)
        {
            return Statuses[status].Description;
        }

        /// <summary>
        /// Sets a description of an <paramref name="status"/> and returns that description 
        /// </summary>
        public string SetDescription(AvailableStatus status, string description)
        {
            EnsureStatusPrecondition(status);
            DBCBehaviour.EnsurePrecondition("Argument description correctness", () => !string.IsNullOrEmpty(description));

            // The assignment expression yields the value just stored, so the given description is
            // returned.
            return Statuses[status].Description = description;
        }

        #endregion

        #region handlers

        protected virtual void RaiseError(string errorMessage, bool withException)
        {
            DBCBehaviour.EnsurePrecondition("Error-status availability", () => Statuses.ContainsKey(AvailableStatus.Error));

            if (errorMessage != null)
            {
                Statuses[AvailableStatus.Error].Start(errorMessage);
            }
            else
            {
                Statuses[AvailableStatus.Error].Start();
            }

            if (withException)
            {
                (Statuses[AvailableStatus.Error] as IErrorStatus).ThrowException(() => StopError());
            }
        }

        #endregion

        protected void EnsureStatusPrecondition(AvailableStatus status)
        {
            // Builds a reason such as "Load-status availability" from the enum name, so the
            // exception message shows which kind was missing.
            DBCBehaviour.EnsurePrecondition(string.Format("{0}-status availability", status), () => Statuses.ContainsKey(status));
        }
    }
}
