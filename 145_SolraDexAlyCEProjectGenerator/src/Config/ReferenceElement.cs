using System;
using System.Configuration;
using System.ComponentModel;
using System.CodeDom.Compiler;

using SolraDex.AlyCE.ProjectGenerator.Model;

namespace SolraDex.AlyCE.ProjectGenerator.Config {
    public class ReferenceElement : ConfigurationElement {
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const String NamePropertyName = "name";
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const String IsCustomPropertyName = "isCustom";
    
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
        [ConfigurationProperty(IsCustomPropertyName, DefaultValue=false, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        [Description("Set to \"true\" when adding a non .Net reference, default to \"false\"")]
        [DisplayName("Custom Reference")]

        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        public virtual bool IsCustom {
            get {
                return ((bool)(this[IsCustomPropertyName]));
            }
            set {
                this[IsCustomPropertyName] = value;
            }
        }
        
        public override string ToString() {
            return Name;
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
