/*
 * Describes one service method and the OxId values it answers to. The constructor takes its
 * version from its own attribute or else from the parent service, creates a primary id entry
 * through the factory, and, for methods marked MultiOxId, appends the extra id entries the factory
 * builds. All entries sit in a list, which keeps their order, and in a dictionary keyed by OxId,
 * which Contains uses. OxIdentifierArray and OxIdentifierString are built lazily from that list
 * and then cached.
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
    [DebuggerDisplay("Name={Name}; OxIdentifierString={OxIdentifierString}")]
    public sealed class MelneLinMethodInfos: _MelneLinMemberInfo<MelneLinMethodInfosAttribute> , IMelneLinMethodInfos
    {
        #region IDisposable Pattern Members


        /// <summary>
        /// Base disposal runs in finally even if freeing the id list throws.
        /// </summary>
        protected override void ExpliciteDispose()
        {
            try
            {
                ClassUtils.FreeAndNull(ref oxIds);
                this.idMethodInfo = null;
                this.webServiceInfos = null;
                this.oxIds = null;
                this.oxIdDictionnary = null;
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }
        #endregion

        #region IMelneLinMethodInfos Members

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
        /// The base constructor stores the attribute, which MultiOxId and WSMethodInfo read when
        /// the factory calls back into this object below.
        /// </summary>
        public MelneLinMethodInfos(IMelneLinInfos webServiceInfos, MelneLinMethodInfosAttribute rule)
            : base(rule)
        {
            SetVersion(rule.Version, webServiceInfos.Version);
            this.webServiceInfos = webServiceInfos;

            this.idMethodInfo = OxRuntimeWSDictionnary.FactoryWSMethodInfo.NewGetIdMethodInfo(this);

            // The primary entry is always first, so OxIdentifierArray starts with the value
            // OxIdentifier returns.
            oxIds = new PRISATROList<IOxIdMethodInfo>();
            oxIds.Add(idMethodInfo);

            // Returns null unless MultiOxId is set; with MultiOxId set and no id attributes it
            // throws instead.
            IOxIdMethodInfo[] aux = OxRuntimeWSDictionnary.FactoryWSMethodInfo.NewGetIdsMethodInfo(this);
            if (CollectionUtils.IsElementArray(aux)) 
            {
                oxIds.AddRange(aux);
            }
            
            oxIdDictionnary = new Dictionary<int, IOxIdMethodInfo>(oxIds.Count);
            foreach (IOxIdMethodInfo m in oxIds) 
            {
                // Dictionary.Add throws ArgumentException if two entries share an OxId, for
                // example an extra id repeating the primary one, which aborts construction.
                oxIdDictionnary.Add(m.OxId,m);
            }
        }

        private IMelneLinInfos webServiceInfos;

        public IMelneLinInfos WebServiceInfos
        {
            get { return webServiceInfos; }
        }

        private IOxIdMethodInfo idMethodInfo;

        /// <summary>
        /// Holds the primary entry plus any extra entries in insertion order; oxIdDictionnary
        /// indexes the same entries by OxId.
        /// </summary>
        PRISATROList<IOxIdMethodInfo> oxIds;
        Dictionary<int, IOxIdMethodInfo> oxIdDictionnary;



        public int OxId
        {
            get { return _WSInfoAttribute.OxId; }
        }

        public int OxGroupId
        {
            get { return webServiceInfos.OxGroupeId; }
        }

        public int Identifier
        {
            get { return _WSInfoAttribute.Identifier; }
        }

        public String OxIdentifier
        {
            get { return idMethodInfo.OxIdentifier; }
        }

        [XmlIgnore]
        public MethodInfo WSMethodInfo
        {
            get { return (MethodInfo)base.MemberInfo; }
        }

        public bool MultiOxId
        {
            get { return base._WSInfoAttribute.MultiOxId; }
        }

        public IOxIdMethodInfo[] OxIds
        {
            get { return oxIds.ToArray(); }
        }

        /// <summary>
        /// Explicit implementation, so when this object is used as an IOxIdMethodInfo its owning
        /// method is itself.
        /// </summary>
        IMelneLinMethodInfos  IOxIdMethodInfo.WSMethodInfos
        {
            get { return this; }
        }

        private String[] oxIdentifierArray;

        /// <summary>
        /// Built on first access and then reused. The lock is taken on the type object, so it is
        /// shared by every instance of this class.
        /// </summary>
        public String[] OxIdentifierArray
        {
            get
            {
                if (oxIdentifierArray == null)
                {
                    lock (typeof(MelneLinMethodInfos))
                    {
                        List<string> aux = new List<string>(oxIdDictionnary.Count);

                        foreach (IOxIdMethodInfo m in oxIds)
                        {
                            aux.Add(m.OxIdentifier);
                        }

                        oxIdentifierArray = aux.ToArray();
                    }
                }

                return oxIdentifierArray;
            }
        }



        private string oxIdentifierString;

        /// <summary>
        /// Cached like OxIdentifierArray; it formats that array through
        /// STRUtils.ArrayStringToString, so the array is built first if needed.
        /// </summary>
        public string OxIdentifierString
        {
            get 
            {
                if (oxIdentifierString == null)
                {
                    lock (typeof(MelneLinMethodInfos))
                    {
                        oxIdentifierString = STRUtils.ArrayStringToString(this.OxIdentifierArray);
                    }
                }

                return oxIdentifierString;
            }
        }


        /// <summary>
        /// Covers the primary OxId as well as every extra one, since all entries were added to the
        /// dictionary.
        /// </summary>
        public bool Contains(int oxId)
        {
            return oxIdDictionnary.ContainsKey(oxId);
        }
    }
}
