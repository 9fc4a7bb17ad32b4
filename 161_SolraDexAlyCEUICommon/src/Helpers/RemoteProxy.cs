/*
 * Loads an assembly from a file path, finds the one form class whose full name matches and
 * instantiates it, closing generic definitions with the supplied type arguments. Start registers
 * logging handlers on the current AppDomain, creates a fresh RemoteProxy through
 * CreateInstanceAndUnwrap in that same domain, and calls LoadServices on it. LoadServices locates
 * the matching type and passes it to Create. Create sets _hasServices only after a successful
 * instantiation, and that flag is what LoadServices returns and what Start uses to choose between
 * returning the current domain and null. Errors at each level are logged and swallowed.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Security.Policy;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Main;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.UI.Common.Helpers
{
    public class RemoteProxy : MarshalByRefObject
    {
        private static readonly ILogManager Logger = LogService.GetInstance();
        /// <summary>
        /// Starts false on each new instance and becomes true once Create builds a form; since
        /// Start makes a fresh instance per call, it reflects only that call.
        /// </summary>
        private bool _hasServices;

        public static AppDomain Start(string assemblyFile, string formName, Type[] genericTypes, out BaseForm baseform)
        {
            if (string.IsNullOrEmpty(assemblyFile))
            {
                throw new ArgumentNullException("assemblyFile");
            }

            if (string.IsNullOrEmpty(formName))
            {
                throw new ArgumentNullException("formName");
            }

            baseform = null;

            AppDomain appDomain = null;

            try
            {
                var current = AppDomain.CurrentDomain;

                // Each call to Start adds these handlers to the current domain again; they only
                // write debug log lines.
                current.AssemblyLoad += delegate(Object sender, AssemblyLoadEventArgs args) {
                    if (Logger.IsDebugEnabled())
                    {
                        Logger.Debug("   {0}", args.LoadedAssembly.ManifestModule.Name);
                    }

                };

                current.DomainUnload += delegate(object sender, EventArgs e) {
                    
                    if (Logger.IsDebugEnabled())
                    {
                        Logger.Debug("   Unloading {0}", ((AppDomain)sender).FriendlyName);
                    }
                };

                // The new instance lives in the current domain, the same one the handlers above
                // were added to.
                var remoteProxy = (RemoteProxy) current.CreateInstanceAndUnwrap(Assembly.GetExecutingAssembly().FullName, typeof(RemoteProxy).FullName);

                if (remoteProxy.LoadServices(assemblyFile, formName, genericTypes, out baseform))
                {
                    appDomain = current;
                }
            }
            catch (Exception e)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("RemoteProxy.Start error");
                    Logger.Error(e);
                }
            }

            return appDomain;
        }
        

        /// <summary>
        /// Returns true only when a form was created; baseForm then holds that form, and otherwise
        /// it is null because loading, type lookup or instantiation failed.
        /// </summary>
        public bool LoadServices(string assemblyFile, string formName, Type[] genericTypes, out BaseForm baseForm)
        {
            if (string.IsNullOrEmpty(assemblyFile))
            {
                throw new ArgumentNullException("assemblyFile");
            }

            if (string.IsNullOrEmpty(formName))
            {
                throw new ArgumentNullException("formName");
            }
            
            baseForm = null;

            try
            {
                var assemblyName = new AssemblyName { CodeBase = assemblyFile };
                // Loading by CodeBase uses the absolute path passed from ApplicationLoader.
                // GetTypes can throw for types that fail to load; the outer catch logs that and
                // the method returns false.
                var assemblyToLoad = Assembly.Load(assemblyName);

                // LocateServices yields at most one type, so baseForm ends up as that single
                // instance or null.
                var serviceTypes = LocateServices(assemblyToLoad.GetTypes(), formName);

                // Service Create
                foreach (var serviceType in serviceTypes)
                {
                    try
                    {
                        baseForm = Create(serviceType, genericTypes);
                    }
                    catch (Exception e)
                    {
                        if (Logger.IsErrorEnabled())
                        {
                            Logger.Error("HosterLoader RemoteProxy.LoadService error");
                            Logger.Error(e);
                        }
                    }
                }
            }
            catch (Exception e)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("HosterLoader RemoteProxy.LoadService error");
                    Logger.Error(e);
                }
            }

            return _hasServices;

        }

        private BaseForm Create(Type serviceType, Type[] typeParams)
        {
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("HosterLoader RemoteProxy.LoadService : {0}", serviceType.FullName);
            }

            BaseForm service = null;

            try
            {
                // A generic definition needs type arguments. MakeGenericType throws if their count
                // or constraints do not fit, and the catch below then leaves the result null and
                // _hasServices unchanged.
                if (serviceType.IsGenericType)
                {
                    if (typeParams == null)
                    {
                        throw new ArgumentNullException("typeParams");
                    }

                    service = (BaseForm)Activator.CreateInstance(serviceType.MakeGenericType(typeParams));
                }
                else
                {
                    service = (BaseForm)Activator.CreateInstance(serviceType);
                }

                _hasServices = true;
            }
            catch (Exception e)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("HosterLoader RemoteProxy.Create error");
                    Logger.Error(e);
                }
            }

            return service;
        }

        private Type[] LocateServices(Type[] types, string formName)
        {
            var serviceTypes = new System.Collections.Generic.List<Type>();

            foreach (var type in types)
            {
                // Matching uses the exact, case-sensitive reflection FullName, and the loop stops
                // at the first hit.
                if (type.IsClass && typeof(BaseForm).IsAssignableFrom(type) && string.Equals(type.FullName, formName))
                {
                    serviceTypes.Add(type);
                    break;
                }
            }

            return serviceTypes.ToArray();
        }

        /// <summary>
        /// True when the type, or any interface it implements, has IProgramHost applied directly
        /// (inherit: false); each interface's own interfaces are checked recursively.
        /// </summary>
        private bool DefineServiceContract(Type type)
        {
            return CheckForServiceContractAttribute(type) || DefineServiceContract(type.GetInterfaces());
        }

        private bool DefineServiceContract(Type[] types)
        {
            return types.Any(DefineServiceContract);
        }

        private bool CheckForServiceContractAttribute(Type type)
        {
            return type.IsDefined(typeof (IProgramHost), false);
        }
    }
}
