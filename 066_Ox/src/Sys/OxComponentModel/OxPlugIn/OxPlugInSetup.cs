/*
 * Configuration for a plug-in loader: AppDomain settings, configuration-file sharing, identity
 * sharing and per-culture titles, plus an internal read-only view over another setup.
 * OxPlugInLoaderSetup is a mutable settings object serializable both by the runtime serializer and
 * as XML. It can be built empty, copied from another IOxPlugInLoaderSetup, or built from an
 * application file name that must exist on disk. ConfigurationFileRoot and TypeOfConfManager read
 * back null unless SharingConfigFile is true, and SetIdentity is recomputed whenever Identity or
 * SharingWSIdentity changes. OxReadOnlyPlugInLoaderSetup holds a reference to its source, so later
 * changes to that source show through it.
 */
using System;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using Ox.Sys.OxSecurity;
using CStructures = Ox.Framework.Sys.RegisterClasse.Classes;
using CConfig = Ox.Framework.Sys.ComposantModel;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    [Serializable]
    [CStructures.NoRegisterType]
    [UnauthorizedRegistrationMessage]
    [CConfig.PRISATRODisplayValueExpandableObjectConverter("PlugInLoaderSetup")]
    [System.ComponentModel.TypeConverter(typeof(CConfig.PRISATRODisplayValueExpandableConverter))]
    [System.Xml.Serialization.XmlRoot(ElementName = "PlugInLoaderSetup", Namespace = "")]
    public sealed class OxPlugInLoaderSetup : IOxPlugInLoaderSetup, IOxManageSRTitle
    {
        string _ConfigurationFileRoot;
        string _TypeOfConfManager;
        /// <summary>
        /// Excluded from runtime serialization, so a deserialized setup has no Identity while
        /// _SetIdentity keeps its serialized value.
        /// </summary>
        [NonSerialized()]
        IWSIdentity _Identity;
        /// <summary>
        /// True when Identity is non-null or SharingWSIdentity is true; written only by those two
        /// setters.
        /// </summary>
        private bool _SetIdentity;
        private bool _SharingWSIdentity;

        /// <summary>
        /// Allocated by the field initializer, so every constructor, including the three-argument
        /// one that does not chain to this(), starts with an empty title list.
        /// </summary>
        PRISATROInterfaceList<OxSRTitlePlugIn, IOxSRTitlePlugIn> _SRTitles = new PRISATROInterfaceList<OxSRTitlePlugIn, IOxSRTitlePlugIn>();

        #region Constructors
        /// <summary>
        /// Copies the source's settings through its getters. ConfigurationFile,
        /// ConfigurationFileRoot, Identity, StartScheduler and IsXCopySite are not copied and keep
        /// their defaults.
        /// </summary>
        public OxPlugInLoaderSetup(IOxPlugInLoaderSetup setup)
            : this()
        {
            if (setup == null)
            {
                throw new OxArgumentNullException("setup");
            }
            ApplicationName = setup.ApplicationName;
            // The source getter returns null when its SharingConfigFile is false, and the setter
            // rejects null; the default set by this() is then kept.
            if (!STRUtils.IsNullOrWhiteSpace(setup.TypeOfConfManager))
            {
                TypeOfConfManager = setup.TypeOfConfManager;
            }
            // The TypeOfConfManager setter stores its value whatever SharingConfigFile is, so
            // copying the flag afterwards loses nothing already stored.
            ShadowCopyFiles = setup.ShadowCopyFiles;
            SharingConfigFile = setup.SharingConfigFile;
            AllowSharingAssembly = setup.AllowSharingAssembly;
            Debug = setup.Debug;
            Title = setup.Title;
            // Assigning SharingWSIdentity also recomputes SetIdentity; since no Identity is
            // copied, SetIdentity ends up equal to the source's SharingWSIdentity.
            SharingWSIdentity = setup.SharingWSIdentity;
            foreach (IOxSRTitlePlugIn item in setup.SRTitles)
            {
                // Each entry is added as the result of its Copy call, not as the source's own
                // object.
                _SRTitles.Add(item.Copy());
            }
        }

        /// <summary>
        /// Seeds the manager type with the full name of the runtime type of
        /// ConfigurationUtils.DefautConfigManager. The backing field is therefore never null, and a
        /// value omitted on load keeps this default.
        /// </summary>
        public OxPlugInLoaderSetup()
        {
            this.TypeOfConfManager = Ox.Framework.Sys.Utils.ConfigurationUtils.DefautConfigManager.GetType().FullName;
        }

        public OxPlugInLoaderSetup(string applicationName, string fileName)
            : this(applicationName, fileName, null)
        {
        }

        /// <summary>
        /// A blank fileName throws OxArgumentException first; only then is the file checked on
        /// disk, and a missing file throws OxFileNotFoundExceptionException.
        /// </summary>
        public OxPlugInLoaderSetup(string applicationName, string fileName, string typeOfConfManager)
        {
            if (STRUtils.IsNullOrWhiteSpace(fileName))
            {
                throw new OxArgumentException("fileName not defined");
            }
            this.ApplicationName = applicationName;
            if (!FilesUtils.Exists(fileName))
            {
                throw new OxFileNotFoundExceptionException(fileName);
            }
            // A sibling "<fileName>.config" file is used when present; otherwise ConfigurationFile
            // is the empty string, not null. Example: "app.exe" with "app.exe.config" beside it
            // gives ConfigurationFile "app.exe.config".
            if (FilesUtils.Exists(fileName + ".config"))
            {
                this.ConfigurationFile = fileName + ".config";
            }
            else
            {
                this.ConfigurationFile = string.Empty;
            }
            // The root is the current AppDomain's own configuration file. It is stored even when
            // SharingConfigFile is false, but the getter hides it until that flag is set.
            this.ConfigurationFileRoot = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile;
            // A null or blank typeOfConfManager, as passed by the two-argument constructor, falls
            // back to the default manager type name.
            if (STRUtils.IsNullOrWhiteSpace(typeOfConfManager))
            {
                this.TypeOfConfManager = Ox.Framework.Sys.Utils.ConfigurationUtils.DefautConfigManager.GetType().FullName;
            }
            else
            {
                this.TypeOfConfManager = typeOfConfManager;
            }
            // Title starts as the application name, and culture title lookups fall back to it.
            this.Title = applicationName;
        }
        #endregion

        #region Propriétes
        #region AppDomainSetup
        [System.ComponentModel.Category("AppDomain")]
        public bool ShadowCopyFiles { get; set; }

        [System.ComponentModel.Category("AppDomain")]
        public string ApplicationName { get; set; }

        #region Configuration
        [System.ComponentModel.Browsable(false)]
        [System.Xml.Serialization.XmlIgnore()]
        public string ConfigurationFile { get; set; }
        #endregion

        #endregion

        #region Configuration PlugIn
        [System.ComponentModel.Category("Security")]
        public bool SharingConfigFile { get; set; }

        [System.ComponentModel.Browsable(false)]
        [System.Xml.Serialization.XmlIgnore()]
        public string ConfigurationFileRoot
        {
            get
            {
                // Example: with SharingConfigFile false this returns null even after a value was
                // assigned; setting the flag to true later exposes the stored value again.
                return this.SharingConfigFile ? _ConfigurationFileRoot : null;
            }
            set
            {
                _ConfigurationFileRoot = value;
            }
        }

        /// <summary>
        /// Reads back null unless SharingConfigFile is true, yet every write requires a non-blank
        /// value, so null or whitespace is never stored.
        /// </summary>
        [System.ComponentModel.Category("AppConf")]
        public string TypeOfConfManager
        {
            get
            {
                return this.SharingConfigFile ? _TypeOfConfManager : null;
            }
            set
            {
                if (STRUtils.IsNullOrWhiteSpace(value))
                {
                    throw new OxArgumentException("TypeOfConfManager not defined");
                }
                _TypeOfConfManager = value;
            }
        }
        #endregion

        [System.ComponentModel.Category("Security")]
        public bool AllowSharingAssembly { get; set; }

        [System.ComponentModel.Category("AppDomain")]
        public bool Debug { get; set; }

        [System.ComponentModel.Category("AppDomain")]
        public string Title { get; set; }

        [System.ComponentModel.Category("Security")]
        public bool SharingWSIdentity
        {
            get
            {
                return _SharingWSIdentity;
            }
            set
            {
                _SharingWSIdentity = value;
                // Example: setting Identity to an object and then SharingWSIdentity to false
                // leaves SetIdentity true. It becomes false only when Identity is null and
                // SharingWSIdentity is false.
                _SetIdentity = (_Identity != null) || SharingWSIdentity;
            }
        }

        /// <summary>
        /// Plain settings with no serializer or designer attributes; the read-only view passes
        /// writes of these two through to its source.
        /// </summary>
        public bool StartScheduler { get; set; }

        public bool IsXCopySite { get; set; }

        [System.ComponentModel.Browsable(false)]
        [System.Xml.Serialization.XmlIgnore()]
        public IWSIdentity Identity
        {
            get
            {
                return _Identity;
            }
            set
            {
                // Identity is neither XML-serialized nor runtime-serialized, so it must be set
                // again after any load.
                _Identity = value;
                _SetIdentity = (_Identity != null) || SharingWSIdentity;
            }
        }

        /// <summary>
        /// Derived only: there is no setter, so it changes only through Identity and
        /// SharingWSIdentity.
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        [System.Xml.Serialization.XmlIgnore()]
        public bool SetIdentity
        {
            get
            {
                return _SetIdentity;
            }
        }

        #region IOxManageSRTitle Membres

        /// <summary>
        /// In XML each title is written as an SRTitle element inside SRTitles. The setter clears
        /// the list and then adds the given entries, so an assignment replaces the titles rather
        /// than merging them.
        /// </summary>
        [System.Xml.Serialization.XmlArray("SRTitles")]
        [System.Xml.Serialization.XmlArrayItem("SRTitle")]
        [CConfig.PRISATRODisplayValueExpandableObjectConverter("(Titles)")]
        [System.ComponentModel.TypeConverter(typeof(CConfig.PRISATROPolymorphArrayConverter))]
        public OxSRTitlePlugIn[] SRTitles
        {
            get { return _SRTitles.ToArray(); }
            set
            {
                _SRTitles.Clear(true);
                _SRTitles.AddRange(value);
            }
        }

        /// <summary>
        /// Explicit interface version working on the IOxSRTitlePlugIn view of the same list, with
        /// the same clear-then-add replacement.
        /// </summary>
        IOxSRTitlePlugIn[] IOxPlugInLoaderSetup.SRTitles
        {
            get
            {
                return _SRTitles.ToArrayIT();
            }
            set
            {
                _SRTitles.Clear(true);
                _SRTitles.AddRangeIT(value);
            }
        }

        IOxPlugInLoaderSetup IOxManageSRTitle.Setup
        {
            get { return this; }
        }

        /// <summary>
        /// Returns the Title of the entry found for cultureName, or the setup's own Title when no
        /// entry matches.
        /// </summary>
        string IOxManageSRTitle.GetSRTitle(string cultureName)
        {
            OxSRTitlePlugIn entry = _SRTitles.Find(cultureName);
            return (entry == null) ? Title : entry.Title;
        }

        /// <summary>
        /// Unlike SetSRTitle, this refuses a culture that already has an entry and throws
        /// OxArgumentException.
        /// </summary>
        void IOxManageSRTitle.AddSRTitle(string cultureName, string title)
        {
            if (!_SRTitles.Contains(cultureName))
            {
                _SRTitles.Add(new OxSRTitlePlugIn(cultureName) { Title = title });
            }
            else
            {
                throw new OxArgumentException("duplicate cultureName" + cultureName);
            }
        }

        void IOxManageSRTitle.Clear()
        {
            _SRTitles.Clear();
        }

        /// <summary>
        /// Returns false without touching the list when the culture has no entry.
        /// </summary>
        bool IOxManageSRTitle.Remove(string cultureName)
        {
            var srTitle = _SRTitles.Find(cultureName);
            return (srTitle != null) && _SRTitles.RemoveAndNull(ref srTitle);
        }

        /// <summary>
        /// Inserts a new entry for an unknown culture; otherwise changes that entry's title in
        /// place.
        /// </summary>
        void IOxManageSRTitle.SetSRTitle(string cultureName, string title)
        {
            OxSRTitlePlugIn entry = _SRTitles.Find(cultureName);

            if (entry == null)
            {
                _SRTitles.Add(new OxSRTitlePlugIn(cultureName) { Title = title });
            }
            else
            {
                entry.Title = title;
            }
        }
        #endregion
        #endregion
    }
}



namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    /// <summary>
    /// Every getter reads the wrapped setup at call time. Most setters throw
    /// OxReadOnlyPropertyException naming the property. StartScheduler and IsXCopySite are the
    /// exceptions and write through to the source.
    /// </summary>
    [Serializable]
    [CStructures.NoRegisterType]
    [UnauthorizedRegistrationMessage]
    [CConfig.PRISATRODisplayValueExpandableObjectConverter("PlugInLoaderSetup")]
    [System.ComponentModel.TypeConverter(typeof(CConfig.PRISATRODisplayValueExpandableConverter))]
    [System.Xml.Serialization.XmlRoot(ElementName = "OxPlugInLoaderSetup", Namespace = "")]
    internal sealed class OxReadOnlyPlugInLoaderSetup : IOxPlugInLoaderSetup, _IOxPlugInLoaderSetupReadOnly
    {
        private IOxPlugInLoaderSetup setup;

        #region Contructeur
        public OxReadOnlyPlugInLoaderSetup(IOxPlugInLoaderSetup setup)
        {
            this.setup = setup;
        }
        #endregion

        #region Propriétes
        #region AppDomainSetup
        [System.ComponentModel.Category("AppDomain")]
        public bool ShadowCopyFiles
        {
            get { return setup.ShadowCopyFiles; }
            set { throw new OxReadOnlyPropertyException("ShadowCopyFiles"); }
        }

        [System.ComponentModel.Category("AppDomain")]
        public string ApplicationName
        {
            get { return setup.ApplicationName; }
            set { throw new OxReadOnlyPropertyException("ApplicationName"); }
        }

        #region Configuration
        [System.ComponentModel.Browsable(false)]
        [System.Xml.Serialization.XmlIgnore()]
        public string ConfigurationFile
        {
            get { return setup.ConfigurationFile; }
            set { throw new OxReadOnlyPropertyException("ConfigurationFile"); }
        }
        #endregion

        #endregion

        #region Configuration PlugIn
        [System.ComponentModel.Category("Security")]
        public bool SharingConfigFile
        {
            get { return setup.SharingConfigFile; }
            set { throw new OxReadOnlyPropertyException("SharingConfigFile"); }
        }

        [System.ComponentModel.Browsable(false)]
        [System.Xml.Serialization.XmlIgnore()]
        public string ConfigurationFileRoot
        {
            get { return setup.ConfigurationFileRoot; }
            set { throw new OxReadOnlyPropertyException("ConfigurationFileRoot"); }
        }

        [System.ComponentModel.Category("AppConf")]
        public string TypeOfConfManager
        {
            get { return setup.TypeOfConfManager; }
            set { throw new OxReadOnlyPropertyException("TypeOfConfManager"); }
        }
        #endregion

        [System.ComponentModel.Category("Security")]
        public bool AllowSharingAssembly
        {
            get { return setup.AllowSharingAssembly; }
            set { throw new OxReadOnlyPropertyException("AllowSharingAssembly"); }
        }

        [System.ComponentModel.Category("AppDomain")]
        public bool Debug
        {
            get { return setup.Debug; }
            set { throw new OxReadOnlyPropertyException("Debug"); }
        }

        [System.ComponentModel.Category("AppDomain")]
        public string Title
        {
            get { return setup.Title; }
            set { throw new OxReadOnlyPropertyException("Title"); }
        }

        [System.ComponentModel.Category("Security")]
        public bool SharingWSIdentity
        {
            get { return setup.SharingWSIdentity; }
            set { throw new OxReadOnlyPropertyException("SharingWSIdentity"); }
        }

        public bool StartScheduler
        {
            get { return setup.StartScheduler; }
            set { setup.StartScheduler = value; }
        }

        public bool IsXCopySite
        {
            get { return setup.IsXCopySite; }
            set { setup.IsXCopySite = value; }
        }

        [System.ComponentModel.Browsable(false)]
        [System.Xml.Serialization.XmlIgnore()]
        public IWSIdentity Identity
        {
            // Returns null whatever the source holds, so the source's identity object is not
            // reachable through this view, while SetIdentity still reports the source's flag.
            get { return null; }
            set { throw new OxReadOnlyPropertyException("Identity"); }
        }

        [System.ComponentModel.Browsable(false)]
        [System.Xml.Serialization.XmlIgnore()]
        public bool SetIdentity
        {
            get { return setup.SetIdentity; }
        }

        [System.ComponentModel.TypeConverter(typeof(CConfig.PRISATROPolymorphArrayConverter))]
        [CConfig.PRISATRODisplayValueExpandableObjectConverter("SRTitles")]
        public IOxSRTitlePlugIn[] SRTitles
        {
            get
            {
                // Reads the source's interface-typed SRTitles, so for an OxPlugInLoaderSetup
                // source this is the explicit IOxPlugInLoaderSetup.SRTitles.
                return setup.SRTitles;
            }
            set
            {
                throw new OxReadOnlyPropertyException("SRTitles");
            }
        }
        #endregion
    }
}
