/*
 * Describes one service contract type and indexes its methods by name. The constructor resolves a
 * version, then asks OxRuntimeWSDictionnary.FactoryWSMethodInfo for the contract's real methods,
 * each built with this object as parent, and then for its virtual methods. Both kinds go into one
 * dictionary keyed by their declared Name, so names must be unique across real and virtual methods
 * together. Lookups run either through that dictionary (the "ByRef" members) or through predicates
 * over the two lists (FindWSMethodByName, which matches real methods on their reflected member
 * name).
 */
namespace Ox.Sys.JalsaLio.WSDictionnay 
{
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.Reflection;
    using System.Xml;
    using System.Xml.Serialization;


    using Ox.Framework.Sys;
    using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
    using Ox.Framework.Sys.Interfaces;
    using Ox.Framework.Sys.Utils;
    using Ox.Sys.JalsaLio;
    using Ox.Sys.JalsaLio.Contracts;
    using Ox.Sys.JalsaLio.Contracts.Rules;

    [Serializable]
    [DebuggerDisplay("Name={Name};OxGroupeId={OxGroupeId};TypeOfContract={TypeOfContract}")]
    public sealed class MelneLinInfos : _MelneLinMemberInfo<MelneLinInfosAttribute>, IMelneLinInfos
    {
        #region IDisposable Pattern Members

        /// <summary>
        /// Base disposal sits in finally so it still runs if freeing one of the lists throws.
        /// </summary>
        protected override void ExpliciteDispose()
        {
            try
            {
                this.wsMethodDictionnaire = null;
                ClassUtils.FreeAndNull(ref wsMethods);
                ClassUtils.FreeAndNull(ref virtualWSMethod);
                ClassUtils.FreeAndNull(ref comparer);
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }
        #endregion

        #region IMelneLinServiceInfos Members

        [System.Xml.Serialization.XmlIgnore]
        public override Version Version
        {
            get
            {
                return base._Version;
            }
        }
        #endregion

        private PRISATROInsensitiveStringComparer comparer = new PRISATROInsensitiveStringComparer();

        /// <summary>
        /// The order of steps matters: the version is set first because each MelneLinMethodInfos
        /// built below reads this object's Version for its default, and wsMethods must exist before
        /// the virtual methods are requested, because that factory reads WSMethod, which is
        /// wsMethods.ToArray().
        /// </summary>
        public MelneLinInfos(IMelneLinAssemblyInfo wsAssembly, MelneLinInfosAttribute wsSInfos)
            : base(wsSInfos)
        {
            this.wsAssemblyContract = wsAssembly;

            this.SetVersion(wsSInfos.Version, wsAssembly.Version);

            // The factory throws when the contract type declares no method attributes, so a
            // contract with no methods cannot be built.
            wsMethods = new PRISATROList<IMelneLinMethodInfos>(OxRuntimeWSDictionnary.FactoryWSMethodInfo.NewGetWSMethodInfos(this));

            // The factory returns null when there are no virtual methods; the list is then left
            // empty rather than null, so the later Count check and ToArray calls stay valid.
            IMelneLinVirtualMethodInfos[] vs = OxRuntimeWSDictionnary.FactoryWSMethodInfo.NewGetVirtualWSMethods(this);
            virtualWSMethod = new PRISATROList<IMelneLinVirtualMethodInfos>();
            if (CollectionUtils.IsElementArray(vs))
            {
                virtualWSMethod.AddRange(vs);
            }

            // The dictionary is keyed through the comparer field and sized for the real methods
            // only; virtual methods may grow it.
            wsMethodDictionnaire = new Dictionary<string, IOxIdMethodInfo>(wsMethods.Count, comparer);

            foreach (IMelneLinMethodInfos m in wsMethods)
            {
                try
                {
                    // A repeated name makes Dictionary.Add throw; the error is rethrown as
                    // WSDictionayException carrying the method name and contract type, with the
                    // original as inner exception.
                    wsMethodDictionnaire.Add(m.Name, m);
                }
                catch (Exception ex)
                {
                    throw new WSDictionayException(m.Name + "-->" + this.TypeOfContract.FullName+ " : " +  ex.Message, ex);
                }
            }

            if (virtualWSMethod.Count > 0)
            {
                foreach (IMelneLinVirtualMethodInfos m in virtualWSMethod)
                {
                    try
                    {
                        // A virtual method whose name equals a real method's name fails here in
                        // the same way, since both share one key space.
                        wsMethodDictionnaire.Add(m.Name, m);
                    }
                    catch (Exception ex)
                    {
                        throw new WSDictionayException(m.Name + "-->" + this.TypeOfContract.FullName + " : " + ex.Message, ex);
                    }
                }
            }
    
        }

        private readonly IMelneLinAssemblyInfo wsAssemblyContract;
        public IMelneLinAssemblyInfo WSAssemblyContract
        {
            get
            {
                return this.wsAssemblyContract;
            }
        }

        public Type TypeOfContract
        {
            get
            {
                return (Type)base.MemberInfo;
            }
        }
        private PRISATROList<IMelneLinMethodInfos> wsMethods;
        private PRISATROList<IMelneLinVirtualMethodInfos> virtualWSMethod;
        private Dictionary<string, IOxIdMethodInfo> wsMethodDictionnaire;

        public int OxGroupeId
        {
            get { return base._WSInfoAttribute.OxGroupeId; }
        }

        public IMelneLinMethodInfos[] WSMethod
        {
            get { return wsMethods.ToArray(); }
        }

        public IMelneLinVirtualMethodInfos[] VirtualWSMethod
        {
            get { return virtualWSMethod.ToArray(); }
        }


        /// <summary>
        /// Uses the dictionary indexer, so an unknown name throws KeyNotFoundException instead of
        /// returning null; call ContainsWSMethodByRef first when the name may be absent.
        /// </summary>
        public IOxIdMethodInfo FindWSMethodByRef(String name)
        {
            return wsMethodDictionnaire[name];
        }

        public IOxIdMethodInfo[] FindAllWSMethod(int oxId)
        {
            // Works on a copy of the dictionary values, so both real and virtual entries are
            // passed with oxId to FindOxIdMethodInfoByOxId.
            using (FindOxIdMethodInfoByOxId f = new FindOxIdMethodInfoByOxId(oxId, CollectionUtils.CopyToArray(wsMethodDictionnaire.Values)))
            {
                return f.FindAll();
            }
        }

        /// <summary>
        /// Real methods are tried first, matched on the reflected member name; only when none
        /// matches are the virtual methods searched by their declared Name.
        /// </summary>
        public IOxIdMethodInfo FindWSMethodByName(String name)
        {
            using (FindWSMethodInfosByMemberName f = new FindWSMethodInfosByMemberName(name, wsMethods))
            {
                IOxIdMethodInfo idInfos = f.Find();
                if (idInfos != null)
                {
                    return idInfos;
                }
            }

            using (FindWSVirtualMethodInfosByName f = new FindWSVirtualMethodInfosByName(name, virtualWSMethod))
            {
                return f.Find();
            }
        }

        public bool ContainsWSMethodByRef(string methodRefName)
        {
            return wsMethodDictionnaire.ContainsKey(methodRefName);
        }

        public IOxIdMethodInfo[] IdMethods
        {
            get { return CollectionUtils.CopyToArray(wsMethodDictionnaire.Values); }
        }
    }
}
