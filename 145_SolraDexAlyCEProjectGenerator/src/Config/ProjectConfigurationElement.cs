using System;
using System.Configuration;
using System.ComponentModel;
using System.CodeDom.Compiler;
using System.Drawing.Design;

using SolraDex.AlyCE.ProjectGenerator.Model;

namespace SolraDex.AlyCE.ProjectGenerator.Config {
    public class ProjectConfigurationElement : ConfigurationElement {
        
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const String NamePropertyName = "name";
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const String DefinesPropertyName = "defines";
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const String FlagsPropertyName = "flags";
    
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        public override bool IsReadOnly() {
            return false;
        }
    
        [Option]
        [ConfigurationProperty(NamePropertyName, IsRequired=true, IsKey=true, IsDefaultCollection=false)]
        [Description("The Name.")]

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        public virtual string Name {
            get {
                return ((string)(this[NamePropertyName]));
            }
            set {
                this[NamePropertyName] = value;
            }
        }

        [Option]
        [ConfigurationProperty(DefinesPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false)]
        [Description("The Defines.")]
        [Editor("SolraDex.AlyCE.ProjectGenerator.UserInterface.Editors.OptionCollectionEditor, AlyCEGenerator", typeof(UITypeEditor))]

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        public virtual DefineSymbolCollection Defines {
            get {
                return ((DefineSymbolCollection)(this[DefinesPropertyName]));
            }
            set {
                this[DefinesPropertyName] = value;
            }
        }
        
        [Option]
        [ConfigurationProperty(FlagsPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false)]
        [Description("The Flags.")]
        [Editor("SolraDex.AlyCE.ProjectGenerator.UserInterface.Editors.OptionCollectionEditor, AlyCEGenerator", typeof(UITypeEditor))]

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        public virtual FlagCollection Flags {
            get {
                return ((FlagCollection)(this[FlagsPropertyName]));
            }
            set {
                this[FlagsPropertyName] = value;
            }
        }



        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public System.Configuration.ConfigurationLockCollection LockAttributes {
            get {
                return base.LockAttributes;
            }
        }
        
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public System.Configuration.ConfigurationLockCollection LockAllAttributesExcept {
            get {
                return base.LockAllAttributesExcept;
            }
        }
        
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public System.Configuration.ConfigurationLockCollection LockElements {
            get {
                return base.LockElements;
            }
        }
        
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public System.Configuration.ConfigurationLockCollection LockAllElementsExcept {
            get {
                return base.LockAllElementsExcept;
            }
        }
        
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public bool LockItem {
            get {
                return base.LockItem;
            }
            set {
                base.LockItem = value;
            }
        }
        
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]    
        public System.Configuration.ElementInformation ElementInformation {
            get {
                return base.ElementInformation;
            }
        }
        
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]    
        public System.Configuration.Configuration CurrentConfiguration {
            get {
                return base.CurrentConfiguration;
            }
        }
    }
    }
