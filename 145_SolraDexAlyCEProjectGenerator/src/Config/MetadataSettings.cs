using SolraDex.AlyCE.ProjectGenerator.Model;
using System.Configuration;

namespace SolraDex.AlyCE.ProjectGenerator.Config
{
    public class MetadataSettings : ConfigurationElement
    {
        [System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string MetadataUsingsPropertyName = "metadataUsings";

        /// <summary>
        /// Gets a value indicating whether the element is read-only.
        /// </summary>
        /// <returns>true if the element is read-only; otherwise, false.</returns>
        [System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        public override bool IsReadOnly()
        {
            return false;
        }

        [System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [Option]
        [System.ComponentModel.Description("The WebApi Metadata class usings.")]
        [System.ComponentModel.Category("Usings")]
        [System.ComponentModel.DisplayName("Usings")]
        [System.Configuration.ConfigurationPropertyAttribute(MetadataUsingsPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false)]
        [System.ComponentModel.Editor("SolraDex.AlyCE.ProjectGenerator.UserInterface.Editors.OptionCollectionEditor, AlyCEGenerator", typeof(System.Drawing.Design.UITypeEditor))]
        public virtual UsingCollection MetadataUsings
        {
            get
            {
                return ((UsingCollection)(this[MetadataUsingsPropertyName]));
            }
            set
            {
                this[MetadataUsingsPropertyName] = value;
            }
        }
    }
}
