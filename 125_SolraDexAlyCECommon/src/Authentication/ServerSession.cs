/*
 * Server-side session that builds a connection provider on demand, keeps one container of errors
 * and warnings, and checks actions against a map of permissions for each business object. The
 * connection provider comes from the subclass factory and is rebuilt whenever none exists or its
 * connection is null. Application configuration lives either in a shared static slot or in a
 * per-thread slot, chosen by UseThreadStaticInstance, and is created on first read.
 * CheckPermission applies the Enable rule first and then the rule for the requested action, adding
 * an error message when it refuses. Dispose releases the configuration and the provider, then
 * clears the current session.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Common.Permissions;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Configuration;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Common.Authentication
{
    public abstract class ServerSession : Session, ISession, IMessageHost, ICanRefreshPermissions
    {
        /// <summary>
        /// Copied into UserConfiguration by the IdSession setter whenever a configuration is
        /// present.
        /// </summary>
        private SessionID _idSession;

        /// <summary>
        /// Filled by the ConnectionProvider getter and disposed in DisposeUnmanagedResources.
        /// </summary>
        private IConnectionProvider _internalConnectionProvider;

        /// <summary>
        /// Keeps the release steps from running again on a second Dispose call.
        /// </summary>
        private bool _disposed;

        /// <summary>
        /// Not serialized, so it is null after deserialization, and MessageBag then creates an
        /// empty container.
        /// </summary>
        [NonSerialized]
        private MessageContainer _messageBag;

        /// <summary>
        /// Shared by all threads while UseThreadStaticInstance is false; volatile so a write on one
        /// thread is seen by readers on other threads.
        /// </summary>
        protected static volatile AppConfigInfoSet AppConfigurationInfoSetInstance;

        /// <summary>
        /// ThreadStatic gives each thread its own slot, which starts null on every thread; it is
        /// used while UseThreadStaticInstance is true.
        /// </summary>
        [ThreadStatic]
        protected static volatile AppConfigInfoSet ThreadStaticApplConfigurationInfoSetInstance;

        protected abstract IConnectionProvider CreateConnectionProvider();
        /// <summary>
        /// Chooses the per-thread or the shared base instance with the same flag that
        /// ApplicationConfiguration uses; a non-null instance of another type makes the cast throw.
        /// </summary>
        internal static ServerSession InternalServerInstance => (ServerSession) (UseThreadStaticInstance ? ThreadStaticInstance : Instance);

        public SessionID IdSession
        {
            get => _idSession;
            set
            {
                _idSession = value;
                // While no user configuration is loaded, only the field is set.
                if (UserConfiguration != null)
                    UserConfiguration.IdSession = value;
            }
        }

        public ISessionInfo SessionInfo { get; internal set; }

        protected ServerSession()
        {
            // A new session starts Stopped and treats warnings as errors. Its permission map
            // starts empty, so every check passes until RefreshPermission loads a map.
            State = SessionState.Stopped;
            TreatAllWarningsAsError = true;
            Profiling = new Profiler();
            RealPermissions = new Dictionary<string, IEnumerable<IPermission>>();
        }

        public IConnectionProvider ConnectionProvider
        {
            get
            {
                // The cached provider is reused only while it still holds a connection; otherwise
                // the factory is called again and the cached reference is replaced.
                if (_internalConnectionProvider != null && _internalConnectionProvider.Connection != null)
                {
                    return _internalConnectionProvider;
                }
                _internalConnectionProvider = CreateConnectionProvider();
                if (_internalConnectionProvider == null)
                {
                    throw new Exception("ConnectionProvider not created");
                }
                ((AbstractConnectionProvider)_internalConnectionProvider).InitializeProvider(this);
                return _internalConnectionProvider;
            }
        }

        public override void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
            // The release steps run once, but every call still sets the state back to Stopped.
            if (!_disposed)
            {
                if (disposing)
                {
                    DisposeManagedResources();
                }
                DisposeUnmanagedResources();
                // Runs after the configuration and provider are released, on the disposing=false
                // path as well.
                ClearCurrentSession();
            }
            _disposed = true;
            State = SessionState.Stopped;
        }

        private void DisposeManagedResources()
        {
            ((IDisposable)ApplicationConfiguration)?.Dispose();
            ApplicationConfiguration = null;
        }

        private void DisposeUnmanagedResources()
        {
            if (_internalConnectionProvider != null)
                _internalConnectionProvider.Dispose();
        }

        /// <summary>
        /// Null when there is no current session or when it is not a ServerSession.
        /// </summary>
        public static ServerSession Current => Session.Current as ServerSession;

        public override IUserAccount UserAccount
        {
            // Reads return null while SessionInfo is unset, but the setter dereferences
            // SessionInfo, so SessionInfo must be assigned first.
            get => SessionInfo?.UserAccountData;
            protected internal set => SessionInfo.UserAccountData = value;
        }
        
        public override IUserConfiguration UserConfiguration
        {
            get => SessionInfo?.UserConfigData;
            protected internal set => SessionInfo.UserConfigData = value;
        }

        public string ApplicationName => "Alyante";

        [DataMember]
        public bool TreatAllWarningsAsError { get; private set; }

        public MessageContainer MessageBag => _messageBag ?? (_messageBag = new MessageContainer());

        public bool ContainsErrors
        {
            get
            {
                if (MessageBag.ContainsErrors)
                    return true;

                // Errors always fail; warnings marked to be treated as errors fail only while
                // TreatAllWarningsAsError is true, which the constructor sets and only this class
                // can change.
                return TreatAllWarningsAsError && MessageBag.ContainsWarningsTreatAsError;
            }
        }

        public int ErrorAndWarningTreatAsErrorCount
        {
            get
            {
                // Example: 2 errors and 3 such warnings give 5 with the flag on and 2 with it off.
                var count = MessageBag.ErrorsCount;

                if (TreatAllWarningsAsError)
                    count += MessageBag.WarningTreatAsErrorCount;

                return count;
            }
        }

        public Profiler Profiling { get; private set; }

        public override IAppConfigInfoSet ApplicationConfiguration
        {
            get
            {
                // Each branch fills its slot with an empty AppConfigInfoSet on first read, then
                // returns that slot.
                if (UseThreadStaticInstance)
                {
                    if (ThreadStaticApplConfigurationInfoSetInstance == null)
                    {
                        ThreadStaticApplConfigurationInfoSetInstance = new AppConfigInfoSet();
                    }
                    return ThreadStaticApplConfigurationInfoSetInstance;
                }

                if (AppConfigurationInfoSetInstance == null)
                {
                    AppConfigurationInfoSetInstance = new AppConfigInfoSet();
                }
                return AppConfigurationInfoSetInstance;
            }
            protected internal set
            {
                if (UseThreadStaticInstance)
                {
                    // The as cast stores null for any value that is not an AppConfigInfoSet, so
                    // the next read creates a fresh empty set.
                    ThreadStaticApplConfigurationInfoSetInstance = value as AppConfigInfoSet;
                    return;
                }
                AppConfigurationInfoSetInstance = value as AppConfigInfoSet;
            }
        }

        /// <summary>
        /// Throws NullReferenceException when no user configuration is loaded.
        /// </summary>
        public bool IsMultiDb => UserConfiguration.IsMultiDb;

        internal Dictionary<string, IEnumerable<IPermission>> RealPermissions { get; set; }

        /// <summary>
        /// Read-only view of the live map; RefreshPermission swaps in a new dictionary rather than
        /// editing this one.
        /// </summary>
        public IReadOnlyDictionary<string, IEnumerable<IPermission>> Permissions => RealPermissions;

        public bool CheckPermission(string bizName, ActionWithPermissionEnum action)
        {
            // Empty names are rejected with ArgumentNullException, just like null names.
            if (string.IsNullOrEmpty(bizName))
            {
                throw new ArgumentNullException(nameof(bizName));
            }

            bool checkResult;
            switch (action)
            {
                case ActionWithPermissionEnum.Enable:
                    checkResult = CheckEnablePermission(bizName);
                    break;
                case ActionWithPermissionEnum.Add:
                    checkResult = CheckEnablePermission(bizName);
                    // Add, Update and Delete each need the Enable check to pass first, then look
                    // for an entry for their own action. A missing entry allows the action; an
                    // entry with CanExecute false refuses it and adds its own error. Example:
                    // Enable true and Add false return false with UserCanNotAdd.
                    if (checkResult && Permissions.ContainsKey(bizName))
                    {
                        // SingleOrDefault throws if the list holds more than one entry for the
                        // same action.
                        var addPermission = Permissions[bizName].SingleOrDefault(p => p.Action == ActionWithPermissionEnum.Add);
                        if (addPermission != null && !addPermission.CanExecute)
                        {
                            MessageBag.AddMessage(new Error((long)MessageCodes.UserCanNotAdd));
                            checkResult = false;
                        }
                    }
                    break;
                case ActionWithPermissionEnum.Update:
                    checkResult = CheckEnablePermission(bizName);
                    if (checkResult && Permissions.ContainsKey(bizName))
                    {
                        var updatePermission = Permissions[bizName].SingleOrDefault(p => p.Action == ActionWithPermissionEnum.Update);
                        if (updatePermission != null && !updatePermission.CanExecute)
                        {
                            MessageBag.AddMessage(new Error((long)MessageCodes.UserCanNotUpdate));
                            checkResult = false;
                        }
                    }
                    break;
                case ActionWithPermissionEnum.Delete:
                    checkResult = CheckEnablePermission(bizName);
                    if (checkResult && Permissions.ContainsKey(bizName))
                    {
                        var deletePermission = Permissions[bizName].SingleOrDefault(p => p.Action == ActionWithPermissionEnum.Delete);
                        if (deletePermission != null && !deletePermission.CanExecute)
                        {
                            MessageBag.AddMessage(new Error((long)MessageCodes.UserCanNotDelete));
                            checkResult = false;
                        }
                    }
                    break;
                default:
                    throw new ArgumentOutOfRangeException(nameof(action), action, "Invalid ActionWithPermissionEnum");
            }

            // Refusals are logged only when debug logging is on; allowed checks are never logged.
            var logger = CommonLogManager.FrameworkInstance;
            if (!checkResult && logger.IsDebugEnabled())
            {
                logger.Debug("Biz with name: {0} does not have permission to execute action: {1}", bizName, action);
            }

            return checkResult;
        }

        private bool CheckEnablePermission(string bizName)
        {
            // A business object missing from the map is allowed every action.
            if (!Permissions.ContainsKey(bizName))
            {
                return true;
            }
            var enable = Permissions[bizName].SingleOrDefault(p => p.Action == ActionWithPermissionEnum.Enable);
            if (enable == null || enable.CanExecute)
            {
                return true;
            }
            // A refused Enable adds this one error, and the action check is then skipped, so each
            // call adds at most one message.
            MessageBag.AddMessage(new Error((long)MessageCodes.UserWithoutPermission));
            return false;
        }

        /// <summary>
        /// Reloads the map through a new DefaultPermissionsProvider.
        /// </summary>
        void ICanRefreshPermissions.RefreshPermission(string context)
        {
            ((ICanRefreshPermissions)this).RefreshPermission(context, new DefaultPermissionsProvider());
        }

        void ICanRefreshPermissions.RefreshPermission(string context, IPermissionsProvider provider)
        {
            if (provider == null)
            {
                throw new ArgumentNullException(nameof(provider));
            }

            // The context is written before the read, so it changes even if the provider throws;
            // UserConfiguration must not be null here.
            UserConfiguration.PermissionsContext = context;
            var permissions = provider.ReadPermissionsByContext(context);
            // Replaces the map as a whole, so entries from an earlier context do not survive.
            RealPermissions = permissions;
        }
    }
}
