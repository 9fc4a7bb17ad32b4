/*
 * Describes one web service as a header plus a list of method definitions, serialisable to XML as
 * WSDefinition with its methods under WMethods. When built from service infos, it keeps only
 * methods whose WSMethodInfos.Public is true and creates each through
 * EntitySecurityFactories.WSMethodDefinitionFactory. When built from a header, it takes the given
 * method array. The public array property serves the XML serializer, and the explicit interface
 * property serves IMelneLinDefinition callers.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.Entity
{
    [Serializable]
    [XmlRoot("WSDefinition")]
    public sealed class MelneLinDefinition : MelneLinHeaderDefintion, IMelneLinDefinition
    {
        private  PRISATROInterfaceList<MelneLinMethodDefinition,IMelneLinMethodDefinition> wsMethos;
        /// <summary>
        /// Inside try, the list is cleared with true, disposed and dropped; the base disposal runs
        /// in finally even if one of those steps throws.
        /// </summary>
        protected sealed override void ExpliciteDispose()
        {
            try
            {
                this.wsMethos.Clear(true);
                this.wsMethos.Dispose();
                this.wsMethos = null;
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }

        internal MelneLinDefinition()
        {
            this.wsMethos = new PRISATROInterfaceList<MelneLinMethodDefinition, IMelneLinMethodDefinition>();
        }

        internal MelneLinDefinition(IMelneLinInfos wsInfos)
            : this(wsInfos, wsInfos.IdMethods)
        { 
        }

        internal MelneLinDefinition(IMelneLinInfos wsInfos, IOxIdMethodInfo[] wsIdMethos)
            : base(wsInfos)
        {
            // Capacity is preset to the input length only when IsElementArray accepts the array.
            // Example: three method infos, two of them public, end up as a list of two
            // definitions.
            if (CollectionUtils.IsElementArray(wsIdMethos))
                this.wsMethos = new PRISATROInterfaceList<MelneLinMethodDefinition, IMelneLinMethodDefinition>(wsIdMethos.Length);
            else
                this.wsMethos = new PRISATROInterfaceList<MelneLinMethodDefinition, IMelneLinMethodDefinition>();
            foreach (IOxIdMethodInfo l_IdMethodInfo in wsIdMethos)
            {
                if (l_IdMethodInfo.WSMethodInfos.Public)
                    this.wsMethos.Add(EntitySecurityFactories.WSMethodDefinitionFactory.NewWSMethodDefinition(l_IdMethodInfo));
            }
        }

        internal MelneLinDefinition(_IMelneLinDefintion header, IMelneLinMethodDefinition[] wsMethos)
            : base(header)
        {
            this.wsMethos = new PRISATROInterfaceList<MelneLinMethodDefinition, IMelneLinMethodDefinition>(wsMethos);
        }

        [XmlArray("WMethods")]
        [XmlArrayItem("WMethod", typeof (MelneLinMethodDefinition))]
        public MelneLinMethodDefinition[] WMethods
        {
            get { return wsMethos.ToArray(); }
            // Clear runs before AddRange, so assigning the array replaces the content instead of
            // appending to it.
            set
            {
                wsMethos.Clear(true);
                wsMethos.AddRange(value);
            }
        }


        IMelneLinMethodDefinition[] IMelneLinDefinition.WMethods
        {
            get { return wsMethos.ToArrayIT(); }
        }
    }
}
