using System;
using SolraDex.AlyCE.ProjectGenerator.Model;
using System.Configuration;

namespace SolraDex.AlyCE.ProjectGenerator.Config
{
    [System.ComponentModel.Description("Object context settings.")]
    public class ObjectContextSettings : ConfigurationElement
    {
        #region internal constants
        [System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string ClassNamePropertyName = "className";
        [System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string NamespacePropertyName = "namespace";
        [System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string ViewClassNamePropertyName = "viewClassName";
        [System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string UsingsPropertyName = "usings";
        #endregion

        /// <summary>
        /// Gets a value indicating whether the element is read-only.
        /// </summary>
        /// <returns>true if the element is read-only; otherwise, false.</returns>
        [System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        public override bool IsReadOnly()
        {
            return false;
        }

        #region properties
        [System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [System.ComponentModel.Description("The ObjectContext class name, default to \"ApplicationObjectContext\"")]
        [System.ComponentModel.DisplayName("Class Name")]
        [System.Configuration.ConfigurationPropertyAttribute(ClassNamePropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false, DefaultValue = "ApplicationObjectContext")]
        public virtual string ClassName
        {
            get
            {
                return ((string)(this[ClassNamePropertyName]));
            }
            set
            {
                this[ClassNamePropertyName] = value;
            }
        }

        [System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [System.ComponentModel.Description("The ObjectContext namespace default to \"SolraDex.AlyCE.Context\"")]
        [System.Configuration.ConfigurationPropertyAttribute(NamespacePropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false, DefaultValue = "SolraDex.AlyCE.Context")]
        public virtual string Namespace
        {
            get
            {
                return ((string)(this[NamespacePropertyName]));
            }
            set
            {
                this[NamespacePropertyName] = value;
            }
        }

        [System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [System.ComponentModel.Description("The generated EF views class name default to \"eNetModel.GeneratedViews.cs\"")]
        [System.ComponentModel.DisplayName("View Class Name")]
        [System.Configuration.ConfigurationPropertyAttribute(ViewClassNamePropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false, DefaultValue = "eNetModel.GeneratedViews.cs")]
        public virtual string ViewClassName
        {
            get
            {
                return ((string)(this[ViewClassNamePropertyName]));
            }
            set
            {
                this[ViewClassNamePropertyName] = value;
            }
        }

        [System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [System.ComponentModel.Description("The ApplicationObjectContext class usings.")]
        [System.Configuration.ConfigurationPropertyAttribute(UsingsPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false)]
        [System.ComponentModel.Editor("SolraDex.AlyCE.ProjectGenerator.UserInterface.Editors.OptionCollectionEditor, AlyCEGenerator", typeof(System.Drawing.Design.UITypeEditor))]
        public virtual UsingCollection Usings
        {
            get
            {
                return ((UsingCollection)(this[UsingsPropertyName]));
            }
            set
            {
                this[UsingsPropertyName] = value;
            }
        }

        #endregion

        #region standard public properties
        /// <summary>
        /// Gets a <see cref="T:System.Configuration.ConfigurationLockCollection" /> that represents the properties that are locked.
        /// </summary>
        /// <returns>A <see cref="T:System.Configuration.ConfigurationLockCollection" /> that represents the properties that are locked.</returns>
        [System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [System.ComponentModel.Browsable(false)]
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public new System.Configuration.ConfigurationLockCollection LockAttributes
        {
            get
            {
                return base.LockAttributes;
            }
        }

        /// <summary>
        /// Gets a collection that contains all properties that are locked except for the specified properties.
        /// </summary>
        /// <returns>A <see cref="T:System.Configuration.ConfigurationLockCollection" /> that represents the properties that cannot be modified.</returns>
        [System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [System.ComponentModel.Browsable(false)]
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public new System.Configuration.ConfigurationLockCollection LockAllAttributesExcept
        {
            get
            {
                return base.LockAllAttributesExcept;
            }
        }

        /// <summary>
        /// Gets a value indicating the locked element properties.
        /// </summary>
        /// <returns>A <see cref="T:System.Configuration.ConfigurationLockCollection" /> that represents the locked element properties.</returns>
        [System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [System.ComponentModel.Browsable(false)]
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public new System.Configuration.ConfigurationLockCollection LockElements
        {
            get
            {
                return base.LockElements;
            }
        }

        /// <summary>
        /// Gets a <see cref="T:System.Configuration.ConfigurationLockCollection" /> that represents all locked element properties except the specified properties.
        /// </summary>
        /// <returns>A <see cref="T:System.Configuration.ConfigurationLockCollection" /> that represents the properties that cannot be modified.</returns>
        [System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [System.ComponentModel.Browsable(false)]
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public new System.Configuration.ConfigurationLockCollection LockAllElementsExcept
        {
            get
            {
                return base.LockAllElementsExcept;
            }
        }

        /// <summary>
        /// Gets or sets a value that indicates whether the element is locked.
        /// </summary>
        /// <returns>true if the element properties are locked; otherwise, false.</returns>
        [System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [System.ComponentModel.Browsable(false)]
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public new bool LockItem
        {
            get
            {
                return base.LockItem;
            }
            set
            {
                base.LockItem = value;
            }
        }

        /// <summary>
        /// Gets an <see cref="T:System.Configuration.ElementInformation" /> object that contains nonpublic information about the <see cref="T:System.Configuration.ConfigurationElement" /> object.
        /// </summary>
        /// <returns>The <see cref="T:System.Configuration.ElementInformation" /> object that contains information about the <see cref="T:System.Configuration.ConfigurationElement" />.</returns>
        [System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [System.ComponentModel.Browsable(false)]
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public new System.Configuration.ElementInformation ElementInformation
        {
            get
            {
                return base.ElementInformation;
            }
        }

        /// <summary>
        /// Gets a <see cref="T:System.Configuration.Configuration" /> object that represents the configuration file that applies to the current <see cref="T:System.Configuration.ConfigurationElement" /> object.
        /// </summary>
        /// <returns>A <see cref="T:System.Configuration.Configuration" /> that represents the configuration file that applies to the current <see cref="T:System.Configuration.ConfigurationElement" />.</returns>
        [System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [System.ComponentModel.Browsable(false)]
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public new System.Configuration.Configuration CurrentConfiguration
        {
            get
            {
                return base.CurrentConfiguration;
            }
        }
        #endregion
    }
}
