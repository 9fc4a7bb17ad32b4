/*
 * Base for the service, method and virtual-method descriptions: it keeps the attribute that
 * declared the element and exposes its Name, Public, EnabledLog and AllAccess values. It also
 * stores a resolved version, which derived constructors set once through SetVersion and expose
 * through their Version override.
 */
using System;
using System.Xml.Serialization;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Framework.Sys.Interfaces;
using System.Diagnostics;
using System.Security.Permissions;

namespace Ox.Sys.JalsaLio.WSDictionnay
{
    [Serializable]
    [DebuggerDisplay("Name={Name};")]
    public abstract class _MelneLinInfo<T> : PRISATROMarshalByRefObject, _IMelneLinInfo where T : _MelneLinInfoAttribute
    {
        private Version version;
        private readonly T _melneLinInfo;

        /// <summary>
        /// The version stays null until a derived constructor calls SetVersion, so Version read
        /// before that returns null.
        /// </summary>
        protected _MelneLinInfo(T _melneLinInfo)
        {
            this._melneLinInfo = _melneLinInfo;
            this.version = null;
        }

        [System.Xml.Serialization.XmlIgnore]
        public abstract Version Version { get;}

        protected T _WSInfoAttribute
        {
            [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess )]
            get { return _melneLinInfo; }
        }

        #region IMelneLinInfo Members

        [System.Xml.Serialization.XmlIgnore]
        public bool EnabledLog
        {
            get
            {
                return this._melneLinInfo.EnabledLog;
            }
        }

        [System.Xml.Serialization.XmlIgnore]
        public bool Public
        {
            get
            {
                return this._melneLinInfo.Public;
            }
        }
        
        [System.Xml.Serialization.XmlIgnore]
        public string Name
        {
            get
            {
                return _melneLinInfo.Name;
            }
        }

        
        [System.Xml.Serialization.XmlIgnore]
        public bool AllAccess
        {
            get
            {
                return _melneLinInfo.AllAccess;
            }
        }
        #endregion

        /// <summary>
        /// Explicit version first, default second: with a rule version of null and a default of
        /// 1.2, the result is 1.2; with a rule version of 2.0, the default is ignored.
        /// </summary>
        protected Version GetVersion(Version version, Version defaultVersion)
        {

            if (version != null)
            {
                return version;
            }
            else
            {
                return defaultVersion;
            }
        }

        /// <summary>
        /// Throws OxArgumentNullException when both values are null, so an element whose
        /// constructor completed always has a version.
        /// </summary>
        protected void SetVersion(Version version, Version defaultVersion)
        {
            this.version = GetVersion(version, defaultVersion);

            if (this.version == null)
            {
               throw new OxArgumentNullException("version or defaultVersion");
            }
        }

        protected Version _Version
        {
            get { return version; }
        }
    }
}
