/*
 * Computes which web services and methods an identity may use. For an admin identity, AllAccess is
 * set and the service definitions of the environment's Default rights are taken over whole.
 * Otherwise, every public service the access controller authorises is rebuilt with only its
 * public, authorised methods. The dispose flag records where the list items came from, and both
 * ExpliciteDispose and the WServices setter pass it to Clear. The public array property carries
 * the list through XML, and the explicit interface property serves IOxAccessRights callers.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Framework.Sys.Utils;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.Entity
{
    [Serializable]
    [XmlRoot("WSAccessRights")]
    public sealed class OxAccessRights : OxObject, IOxAccessRights
    {
        private bool allAccess;
        private PRISATROInterfaceList<MelneLinDefinition, IMelneLinDefinition> wServices;

        /// <summary>
        /// False when the items came from another rights object (the copy constructor or the admin
        /// path). True when this object built them or received them through the setter. Being
        /// NonSerialized, it is false after binary deserialisation.
        /// </summary>
        [NonSerialized] private bool dispose;

        protected override void ExpliciteDispose()
        {
            try
            {
                this.wServices.Clear(this.dispose);
                this.wServices.Dispose();
                this.wServices = null;
            }
            finally
            {
                base.ExpliciteDispose();    
            } 
        }


        internal OxAccessRights(IOxAccessRights accessRights)
            : this()
        {
            this.dispose = false;
            this.wServices.AddRangeIT(accessRights.WServices);
        }


        internal OxAccessRights()
        {
            this.wServices = new PRISATROInterfaceList<MelneLinDefinition, IMelneLinDefinition>();
        }

        internal OxAccessRights(IWSIdentity identity)
            : this(EntitySecurityFactories.WSEnvironment, identity)
        {
        }

        internal OxAccessRights(IMelneLinSecurityEnvironment wsEnvironment, IWSIdentity identity)
            :this()
        {
            this.allAccess = identity.IsAdmin;
            if (allAccess)
            {
                this.dispose = false;
                this.wServices.AddRangeIT(wsEnvironment.Default.WServices);
            }
            else
            {
                this.dispose = true;
                foreach (IMelneLinInfos wsInfo in wsEnvironment.WSDictionnay.WSInfos)
                {
                    // Services and methods are filtered in two stages with the same test. Example:
                    // a public, authorised service with four methods, one not public and one
                    // refused, yields a definition of two methods.
                    if (wsInfo.Public && wsEnvironment.ServiceAccessController.Authorized(wsInfo, identity))
                    {
                        IOxIdMethodInfo[] idMethodInfos = wsInfo.IdMethods;
                        List<IOxIdMethodInfo> idInfos = new List<IOxIdMethodInfo>(idMethodInfos.Length);
                        foreach (IOxIdMethodInfo idInfo in idMethodInfos)
                        {
                            if (idInfo.WSMethodInfos.Public && wsEnvironment.ServiceAccessController.Authorized(idInfo.WSMethodInfos, identity))
                            {
                                idInfos.Add(idInfo);
                            }
                        }
                        // A service whose methods all failed is left out entirely; the definition
                        // constructor then checks Public again on methods that already passed.
                        if (idInfos.Count > 0)
                            this.wServices.Add(EntitySecurityFactories.WSDefinitionFactory.NewWSDefinition(wsInfo,idInfos.ToArray()));
                    }
                }
            }
        }

        public bool AllAccess
        {
            get { return this.allAccess; }
            set { this.allAccess = value; }
        }

        [XmlArray("WServices")]
        [XmlArrayItem("WService", typeof (MelneLinDefinition))]
        public MelneLinDefinition[] WServices
        {
            get { return this.wServices.ToArray(); }
            set
            {
                // The old items are cleared with the current flag first. The flag then becomes
                // true, because the new items come from the caller.
                this.wServices.Clear(dispose);
                this.dispose = true;
                wServices.AddRange(value);
            }
        }


        IMelneLinDefinition[] IOxAccessRights.WServices
        {
            get { return wServices.ToArrayIT(); }
        }
    }
}
