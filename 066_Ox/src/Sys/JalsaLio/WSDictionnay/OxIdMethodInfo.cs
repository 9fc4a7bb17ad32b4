/*
 * Pairs a method description with a concrete OxId, copying the group and identifier from that
 * description, and fixes a bracketed token "[group:oxId]" at construction. The token is what
 * GetHashCode and ToString return, and its shape is the one the access controller's per-group
 * regex looks for in a security key. One public constructor takes the OxId from the method
 * description, the other supplies it explicitly.
 */
using System;
using System.Runtime.CompilerServices;
using System.Diagnostics;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.WSDictionnay
{
    [Serializable]
    [DebuggerDisplay("OxId={OxId}; OxGroupId={OxGroupId}; Identifier={Identifier}; OxIdentifier={OxIdentifier}")]
    public sealed class OxIdMethodInfo : PRISATROMarshalByRefObject, IOxIdMethodInfo
    {
        private IMelneLinMethodInfos methodInfos; 
        private Int32 oxId;
        private String oxIdentifier;
        private Int32 oxGroupeId;
        private Int32 identifier;

       
       
        #region Constructeur
        private OxIdMethodInfo(Int32 identifier,Int32 oxGroupeId, Int32 oxId)
        {
            this.oxGroupeId = oxGroupeId;
            this.oxId = oxId;
            // Example: group 3 and OxId 12 give "[3:12]"; no field is reassigned later, so the
            // token and hash stay stable.
            oxIdentifier = STRUtils.Format("[{0}:{1}]", this.oxGroupeId, this.oxId);
            this.identifier = identifier;
        }

        /// <summary>
        /// Identifier and OxGroupId are read from methodInfos while chaining, before this body
        /// runs, so a null argument fails there with NullReferenceException.
        /// </summary>
        public OxIdMethodInfo(IMelneLinMethodInfos methodInfos, Int32 oxId)
            :this(methodInfos.Identifier, methodInfos.OxGroupId, oxId)
        {
            this.methodInfos = methodInfos;
        }
        public OxIdMethodInfo(IMelneLinMethodInfos methodInfos)
            :this(methodInfos.Identifier,methodInfos.OxGroupId, methodInfos.OxId)
        {
            this.methodInfos = methodInfos;
        
        }
        #endregion

        #region Membre de l'IOC
        public int OxGroupId
        {
            get { return oxGroupeId; }
        }

        public int OxId
        {
            get { return oxId; }
        }

        public Int32 Identifier
        {
            get
            {
                return identifier;
            }
        }

        public string OxIdentifier
        {
            get { return oxIdentifier; }
        }
       
        public IMelneLinMethodInfos WSMethodInfos
        {
            get { return methodInfos; }
        }

        #endregion

        #region Fonctions public
        public override int GetHashCode()
        {
            // The hash comes from the token only, so two entries with the same group and OxId hash
            // alike even when their method infos differ.
            return oxIdentifier.GetHashCode();
        }

        public override String ToString()
        {
            return oxIdentifier;
        }
        #endregion

       
    }
}
