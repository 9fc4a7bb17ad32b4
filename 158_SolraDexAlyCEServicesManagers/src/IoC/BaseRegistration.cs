/*
 * Scans the public types of the assembly that holds the concrete registration subclass and wires
 * up two things: IoC registrations for manager classes and AutoMapper profiles. Register finds
 * non-abstract classes whose names end with "Manager" for each of three manager interfaces. It
 * creates one instance of each class to read its registration name, then registers the class
 * against that interface under that name. AddProfiles finds classes derived from Profile whose
 * names end with "Profile" and adds an instance of each to the mapper configuration. It yields the
 * type map configurations each profile collected, one profile at a time, as the caller enumerates.
 */
namespace SolraDex.AlyCE.Services.Managers.IoC
{
    #region NameSpaces

    using global::AutoMapper;
    using global::AutoMapper.Configuration;
    using global::SolraDex.AlyCE.Services.Common.Helpers;
    using global::SolraDex.AlyCE.Services.Common.Profiles;
    using global::SolraDex.AlyCE.Services.Common;
    using global::SolraDex.AlyCE.Shared.Diagnostics;
    using global::SolraDex.AlyCE.Shared.IoC;
    using global::SolraDex.AlyCE.Services;
    using Type = System.Type;
    using ArgumentNullException = System.ArgumentNullException;
    using StringComparison = System.StringComparison;
    using System;
    using System.Collections.Generic;
    using System.Linq;

    #endregion

    public abstract class BaseRegistration : IIoCRegistration, IAutoMapperRegistration
    {
        /// <summary>
        /// Shared by every derived registration and set from the framework logger when the instance
        /// is created.
        /// </summary>
        protected readonly ILogManager Logger = FrameworkServices.FwLogger;

        /// <summary>
        /// Matching uses the runtime type's assembly, not the assembly that declares
        /// BaseRegistration. The name suffix is compared ordinally and case-sensitively, so with
        /// "Manager" a class named "OrderManager" matches, while "Ordermanager" and "OrderManagers"
        /// do not.
        /// </summary>
        protected IEnumerable<Type> GetExportedTypes(Type matchType, string matchName)
        {
            if (matchType == null)
                throw new ArgumentNullException("matchType");

            if (string.IsNullOrEmpty(matchName))
                throw new ArgumentNullException("matchName");

            var assembly = GetType().Assembly;
            return assembly.ExportedTypes
                                .Where(t => t.IsClass
                                            && !t.IsAbstract
                                            && matchType.IsAssignableFrom(t)
                                            && t.Name.EndsWith(matchName, StringComparison.Ordinal));
        }

        /// <summary>
        /// Interfaces are processed in a fixed order: IManager, ILookupManager, INotifyManager. A
        /// class that implements more than one of them is registered once per interface. Each of
        /// those registrations uses the name from GetRegistrationName, which always checks IManager
        /// first.
        /// </summary>
        public virtual void Register(IIoCContainer container)
        {
            if (container == null)
                throw new ArgumentNullException("container");

            // biz manager
            InternalRegisterManagerWithName(container, typeof(IManager));

            // biz lookup
            InternalRegisterManagerWithName(container, typeof(ILookupManager));

            // biz notify
            InternalRegisterManagerWithName(container, typeof(INotifyManager));
        }

        private void InternalRegisterManagerWithName(IIoCContainer container, Type matchType)
        {
            // The sequence is lazy, so the assembly is scanned while the loop below enumerates it.
            var managerTypes = GetExportedTypes(matchType, "Manager");
            foreach (var type in managerTypes)
            {
                // The class needs a public parameterless constructor, because its name is read
                // from a freshly created instance.
                var name = GetRegistrationName(type);
                var options = new RegistrationOptions(name);
                container.Register(matchType, type, options);
            }
        }

        private static string GetRegistrationName(Type type)
        {
            if (type == null)
                throw new ArgumentNullException("type");

            // The instance exists only to read its name and is then dropped, so every manager's
            // constructor runs once during registration.
            var obj = Activator.CreateInstance(type);
            var manager = obj as IManager;
            if (manager != null)
                return manager.ResourceName;

            var lookupManager = obj as ILookupManager;
            if (lookupManager != null)
                return lookupManager.LookupName;

            var notifyManager = obj as INotifyManager;
            // The two parts are joined with no separator, so AppName "Sales" and NotifyName
            // "Invoice" give "SalesInvoice".
            if (notifyManager != null)
                return $"{notifyManager.AppName}{notifyManager.NotifyName}";

            var name = type.Name;
            // Reached only when the type implements none of the three interfaces. Register's
            // filter rules that out, but a direct call with another type lands here.
            throw new InvalidOperationException($"Manager unknown: {name}");
        }

        /// <summary>
        /// This is an iterator: nothing is added to config until the caller enumerates the result,
        /// and each profile is added just before its configurations are yielded.
        /// </summary>
        public virtual IEnumerable<ITypeMapConfiguration> AddProfiles(IMapperConfigurationExpression config)
        {
            var baseProfileType = typeof(Profile);
            var types = GetExportedTypes(baseProfileType, "Profile");
            foreach (var type in types)
            {
                var itemConfigurations = AddProfile(config, type);
                foreach (var itemConfiguration in itemConfigurations)
                    yield return itemConfiguration;
            }
        }

        public IEnumerable<ITypeMapConfiguration> AddProfile(IMapperConfigurationExpression config, Type profileType)
        {
            // A Profile subclass that does not derive from BaseProfile stops the enumeration with
            // this exception. Profiles already yielded before it stay added to config.
            if (!typeof(BaseProfile).IsAssignableFrom(profileType))
            {
                var msg = $"Profile '{profileType.Name}' must extend 'BaseProfile'";
                if (Logger.IsErrorEnabled())
                    Logger.Error(msg);

                throw new AutoMapperConfigurationException(msg);
            }

            // Like managers, profiles must have a public parameterless constructor.
            var profileInstance = (BaseProfile)Activator.CreateInstance(profileType);
            config.AddProfile(profileInstance);
            if (Logger.IsTraceEnabled())
                Logger.Trace($"{nameof(BaseProfile)} instance added to {nameof(AutoMapper)} config {{0}}",
                             profileInstance.GetType().Name);

            // The configurations come from the profile instance itself, which works because
            // AutoMapper's Profile implements IProfileCollector.
            return ((IProfileCollector)profileInstance).CollectConfigurations();
        }
    }
}
