using SolraDex.AlyCE.ProjectGenerator.Model;
using System.Configuration;

namespace SolraDex.AlyCE.ProjectGenerator.Config
{
    public class ProfileSettings : ConfigurationElement
    {
        #region internal constants
        [System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string ProfileUsingsPropertyName = "profileUsings";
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
        [System.ComponentModel.Description("The WebApi Profile class usings.")]
        [System.ComponentModel.Category("Usings")]
        [System.ComponentModel.DisplayName("Usings")]
        [System.Configuration.ConfigurationPropertyAttribute(ProfileUsingsPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false)]
        [System.ComponentModel.Editor("SolraDex.AlyCE.ProjectGenerator.UserInterface.Editors.OptionCollectionEditor, AlyCEGenerator", typeof(System.Drawing.Design.UITypeEditor))]
        public virtual UsingCollection ProfileUsings
        {
            get
            {
                return ((UsingCollection)(this[ProfileUsingsPropertyName]));
            }
            set
            {
                this[ProfileUsingsPropertyName] = value;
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
