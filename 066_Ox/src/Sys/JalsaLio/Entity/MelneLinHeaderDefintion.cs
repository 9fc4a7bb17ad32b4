/*
 * Abstract header shared by service and method definitions, holding a group id, a name and a
 * version kept as text. All three are settable for XML serialisation. Every copying constructor
 * funnels into the three-value one.
 */
using System;
using System.Xml.Serialization;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.Entity
{
    [Serializable]
    [XmlRoot("WSHeaderDefintion")]
    public abstract class MelneLinHeaderDefintion : OxObject,_IMelneLinDefintion
    {
        private int _OxGroupeId;
        private string name;
        private string version;

        #region Constructor

        internal MelneLinHeaderDefintion()
        { 
        }

        internal MelneLinHeaderDefintion(int oxGroupId, string name, string version)
        {
            this._OxGroupeId = oxGroupId;
            this.name = name;
            this.version = version;
        }

        internal MelneLinHeaderDefintion(_IMelneLinDefintion hearder)
            :this(hearder.OxGroupeId,hearder.Name,hearder.Version)
        {
        }

        /// <summary>
        /// The version object is converted with ToString, so the stored text is whatever that type
        /// renders.
        /// </summary>
        internal MelneLinHeaderDefintion(IMelneLinInfos wsInfo)
            :this(wsInfo.OxGroupeId,wsInfo.Name,wsInfo.Version.ToString())
        {
        }

        /// <summary>
        /// For a method, the header takes the method's own name and version, but takes the group id
        /// from the id info itself.
        /// </summary>
        internal MelneLinHeaderDefintion(IOxIdMethodInfo idMethodInfo)
            :this(idMethodInfo.OxGroupId,idMethodInfo.WSMethodInfos.Name,idMethodInfo.WSMethodInfos.Version.ToString())
        {
        }
        #endregion
        #region IMelneLinDefintion Membres

        public int OxGroupeId
        {
            get { return _OxGroupeId; }
            set { _OxGroupeId = value; }
        }

        public string Name
        {
            get { return name; }
            set { name = value; }
        }

        public string Version
        {
            get { return version; }
            set { version = value; }
        }

        #endregion
    }
}
