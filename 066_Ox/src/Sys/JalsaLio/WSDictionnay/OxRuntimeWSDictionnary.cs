/*
 * Static registry holding the process-wide factories, key filter and access controller used by the
 * service dictionary code. Four slots start null and are replaced only through internal setters:
 * the key filter, the access controller, the controller factory and the dictionary factory. Each
 * setter locks on the class's Type object, frees the current holder, then stores the new value.
 * The other factories and the comparer are created once by static initializers with built-in
 * default types and have no setter; getters read without locking.
 */
using System.Collections.Generic;
using System.Xml.Serialization;
using System.Security.Permissions;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;

using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.WSDictionnay
{
    public static class OxRuntimeWSDictionnary
    {
        // Ce point va être TRES TRES dangereux dans un environnement WEB ou WINForm -->
        // Dilemme Privé/public
        static private IOxFactoryWSDictonary _FactoryWSDictonary;
        /// <summary>
        /// Null until assigned through its setter, like the other settable slots.
        /// </summary>
        static private IOxFactoryServiceAccessController _FactoryServiceAccessController;
        static private IOxServiceAccessController _ServiceAccessController;

        static private IOxSecurityKeyFilter _SecurityKeyFilter;


        /// <summary>
        /// Shared comparer, also used by assembly infos to match service names.
        /// </summary>
        static private PRISATROInsensitiveStringComparer comparer = new PRISATROInsensitiveStringComparer();

        static private IOxFactoryWSAssemblyInfos _FactoryWSAssemblyInfos = new _OxFactoryWSAssemblyInfos();
        static private IOxFactoryWSMethodInfo _FactoryWSMethodInfo = new _OxFactoryWSMethodInfo();
        /// <summary>
        /// Default factory created at type initialization and never replaced; assembly infos ask it
        /// for the services of each assembly.
        /// </summary>
        static private IOxFactoryWSInfos _FactoryWSInfos = new _OxFactoryWSInfos();

        static private IOxFactorySecurityKeyFilter _FactorySecurityKeyFilter = new _OxFactorySecurityKeyFilter();

        static public IOxFactorySecurityKeyFilter FactorySecurityKeyFilter
        {
            get { return _FactorySecurityKeyFilter; }
        }
        static public IOxSecurityKeyFilter SecurityKeyFilter
        {
            get { return _SecurityKeyFilter; }
            [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
            internal set
            {

                // Locking on the Type object serializes all four setters with one another and with
                // any other code locking on this type; the old filter is freed before the new one
                // is stored.
                lock (typeof(OxRuntimeWSDictionnary))
                {
                    ClassUtils.FreeAndNull(ref _SecurityKeyFilter);
                    _SecurityKeyFilter = value;
                }
            }
        }
        static public IOxServiceAccessController ServiceAccessController
        {
            get { return _ServiceAccessController; }
            [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
            internal set
            {

                lock (typeof(OxRuntimeWSDictionnary))
                {
                    ClassUtils.FreeAndNull(ref _ServiceAccessController);
                    _ServiceAccessController = value;
                }
            }
        }
        static public PRISATROInsensitiveStringComparer Comparer
        {
            get { return comparer; }
        }
        static public IOxFactoryWSInfos FactoryWSInfos
        {
            get { return _FactoryWSInfos; }
        }
        static public IOxFactoryServiceAccessController FactoryServiceAccessController
        {
            get { return _FactoryServiceAccessController; }
            [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
            internal set
            {

                lock (typeof(OxRuntimeWSDictionnary))
                {
                    ClassUtils.FreeAndNull(ref _FactoryServiceAccessController);
                    _FactoryServiceAccessController = value;
                }
            }
        }
        static public IOxFactoryWSDictonary FactoryWSDictonary
        {
            get { return _FactoryWSDictonary; }
            [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
            internal set
            {

                lock (typeof(OxRuntimeWSDictionnary))
                {
                    ClassUtils.FreeAndNull(ref _FactoryWSDictonary);
                    _FactoryWSDictonary = value;
                }
            }
        }


        static public IOxFactoryWSMethodInfo FactoryWSMethodInfo
        {
            get { return _FactoryWSMethodInfo; }
        }
        static public IOxFactoryWSAssemblyInfos FactoryWSAssemblyInfos
        {
            get { return _FactoryWSAssemblyInfos; }
        }
    }
}
