/*
 * Registry of service descriptions gathered from contract assemblies, filled by derived
 * dictionaries through the protected add methods. Each added assembly is kept in insertion order,
 * each of its services is indexed by name through the comparer field, and every group id seen is
 * recorded once. Lookups by type or group scan the array built by WSInfos, while name lookups hit
 * the index directly; derived classes decide ReadOnly.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Security.Permissions;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;

using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.WSDictionnay
{
    [Serializable]
    public abstract class OxAbstractWSDictionary : PRISATROMarshalByRefObject, IMelneLinDictonary
    {
        #region Unité de sérialisation/désérialisation
        private PRISATROList<IMelneLinAssemblyInfo> wsAssembly;
        /// <summary>
        /// Name index across all added assemblies; a second service with the same name, as judged
        /// by the comparer, is rejected by Add.
        /// </summary>
        private Dictionary<String, IMelneLinInfos> _WSInfosDictionnary;
        /// <summary>
        /// Distinct group ids in first-seen order; being a list, its Contains check is a linear
        /// scan.
        /// </summary>
        private List<int> registeredOxGroupID;
        #endregion

        protected override void ExpliciteDispose()
        {

            try
            {
                // on libére les composants internes
                ClassUtils.FreeAndNull(ref comparer);
                // Frees the comparer the name index was built with and the assembly list; the
                // index itself is only dropped, and the group id list is left as is.
                ClassUtils.FreeAndNull(ref wsAssembly);
                _WSInfosDictionnary = null;
                
            }
            finally
            {
                // on appelle le code parent en dernier
                base.ExpliciteDispose();
            }
        }
        
        
        #region Fonction interne
        // les informations sont capturées par la méthode
        private PRISATROInsensitiveStringComparer comparer = new PRISATROInsensitiveStringComparer();
        protected OxAbstractWSDictionary()
        {
            wsAssembly = new PRISATROList<IMelneLinAssemblyInfo>();
            // The comparer field initializer has already run before this body, so the index is
            // built with that comparer and name matching follows it.
            _WSInfosDictionnary = new Dictionary<string, IMelneLinInfos>(comparer);
            registeredOxGroupID = new List<int>();
        }
        // exception raiser !!!
        [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
        private void InnerAddWSAssemblyInfo(IMelneLinAssemblyInfo assembly)
        {
            // The assembly is listed before its services are indexed, so if a name fails mid-loop
            // the assembly and the services indexed before it stay registered.
            wsAssembly.Add(assembly);
            foreach (IMelneLinInfos wsInfos in assembly.WebServices)
            {
                try
                {
                    _WSInfosDictionnary.Add(wsInfos.Name, wsInfos);
                    // Walks all services of the assembly each time a name is added; ids already
                    // present are skipped, so the list stays free of duplicates.
                    foreach (IMelneLinInfos group in assembly.WebServices)
                    {
                        if (!registeredOxGroupID.Contains(group.OxGroupeId))
                        { registeredOxGroupID.Add(group.OxGroupeId); }
                    }
                }
                catch (Exception e)
                {
                    // A duplicate name surfaces here as the ArgumentException from Add, rethrown
                    // with a message of the form name-->contract full name : inner message.
                    throw new WSDictionayException(wsInfos.Name + "-->" + wsInfos.TypeOfContract.FullName + " : " + e.Message, e);
                }
            }
        }
        #endregion

        #region Fonctions Protegé
        [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
        protected void AddWSAssemblyInfo(Assembly assembly)
        {

            IMelneLinAssemblyInfo assemblyInfo = OxRuntimeWSDictionnary.FactoryWSAssemblyInfos.NewWSAssemblyInfo(assembly);
            if (assemblyInfo != null)
            {
                InnerAddWSAssemblyInfo(assemblyInfo);
            }
            else
            {
                // A null from the factory is reported with the assembly's full name.
                throw new NotAssemblyContractException(assembly.FullName);
            }


        }
        [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
        protected void AddWSAssemblyInfo(IMelneLinAssemblyInfo assemblyInfo)
        {
            if (assemblyInfo == null) { throw new Ox.Sys.ModelException.OxArgumentNullException("assemblyInfo"); }

            InnerAddWSAssemblyInfo(assemblyInfo);
        }
        #endregion

        #region IMelneLinDictonary Membres
        public IMelneLinInfos[] WSInfos
        {
            // Built from the name index on every read through CollectionUtils.CopyToArray;
            // FindByType and FindAll scan this result.
            get { return CollectionUtils.CopyToArray<IMelneLinInfos>(_WSInfosDictionnary.Values); }
        }

        public IMelneLinAssemblyInfo[] WSAssemblyInfo
        {
            get { return wsAssembly.ToArray(); }
        }

        public IMelneLinInfos FindByType(Type typeOfService)
        {
            using (FindMelneLinInfosByTypeOf find = new FindMelneLinInfosByTypeOf(typeOfService, WSInfos))
            {
                return find.Find();
            }

        }

        public IMelneLinInfos[] FindAll(int oxGroupId)
        {
            using (FindMelneLinInfosByOxGroupId find = new FindMelneLinInfosByOxGroupId(oxGroupId, WSInfos))
            {
                return find.FindAll();
            }
        }

        public IMelneLinInfos FindByName(string name)
        {
            // The indexer throws KeyNotFoundException for an unknown name; call Contains(string)
            // first when absence is possible.
            return _WSInfosDictionnary[name];
        }

        public abstract bool ReadOnly
        {
            get;
        }

        public int[] RegisteredOxGroupID
        {
            get { return registeredOxGroupID.ToArray(); }
        }

        public bool Contains(string name)
        {
            return _WSInfosDictionnary.ContainsKey(name);
        }

        public bool Contains(Type typeOfService)
        {
            // Relies on FindByType returning null when no service matches.
            return FindByType(typeOfService) != null;
        }
        #endregion
    }
}
