/*
 * Describes a virtual method: an extra named entry that points at one real service method. Its
 * name and flags come from its own attribute through the base class, its version from that
 * attribute or else from the real method, and its OxGroupId, OxId, Identifier and OxIdentifier are
 * all read from the real method it points at.
 */
namespace Ox.Sys.JalsaLio.WSDictionnay 
{
    using System;
	using System.Xml;
    using System.Xml.Serialization;


    using Ox.Framework.Sys;
    using Ox.Framework.Sys.Interfaces;
	using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
    using Ox.Framework.Sys.Utils;
    using Ox.Sys.JalsaLio;
    using Ox.Sys.JalsaLio.Contracts;
    using Ox.Sys.JalsaLio.Contracts.Rules;

    [Serializable]
    public sealed class MelneLinVirtualMethodInfos : _MelneLinInfo<MelneLinVirtualMethodAttribute>, IMelneLinVirtualMethodInfos
    {
        #region IMelneLinInfos Members


        [System.Xml.Serialization.XmlIgnore]
        public override Version Version
        {
            get
            {
                return base._Version;
            }
        }
        #endregion

        /// <summary>
        /// The target method comes from the factory, which matches the attribute's Identifier
        /// against the service's real methods before calling this.
        /// </summary>
        public MelneLinVirtualMethodInfos(IMelneLinMethodInfos wsMethodInfos, MelneLinVirtualMethodAttribute rule) : base(rule)
        {
            this.wsMethodInfos = wsMethodInfos;

            this.SetVersion(rule.Version, wsMethodInfos.Version);
        }

        private readonly IMelneLinMethodInfos wsMethodInfos;
        public IMelneLinMethodInfos WSMethodInfos
        {
            get { return wsMethodInfos; }
        }

        public int OxGroupId
        {
            get { return this.wsMethodInfos.OxGroupId; }
        }

        public int OxId
        {
            get { return this.wsMethodInfos.OxId; }
        }

        public int Identifier
        {
            get { return this.wsMethodInfos.Identifier; }
        }

        public string OxIdentifier
        {
            get { return this.wsMethodInfos.OxIdentifier; }
        }
    }
}
