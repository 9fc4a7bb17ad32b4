#pragma warning disable 1591

namespace SolraDex.AlyCE.ProjectGenerator.Templates {
    using System.CodeDom.Compiler;

    using SolraDex.AlyCE.Common.Extensions;
    using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Generators;
    using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Wcf;

    /// <summary>
    /// Class to produce the template output
    /// </summary>
    [GeneratedCodeAttribute("Microsoft.VisualStudio.TextTemplating", "12.0.0.0")]
    public class AppConfigTemplate : AppConfigTemplateBase, ITextTemplate {
        /// <summary>
        /// Create the template output
        /// </summary>
        public virtual string TransformText() {
            this.Write("<?xml version=\"1.0\" encoding=\"utf-8\" ?>\r\n" +

                    "<configuration xmlns:xdt=\"http://schemas.microsoft.com/XML-Document-Transform\">\r\n" +

                    "\t<system.serviceModel>\r\n" +

                    "\t\t<!-- Bindings -->\r\n" +
                    "\t\t<bindings>\r\n");

                this.PushIndent("\t\t\t");
            foreach(BindingInfo b in ConfigInfo.Bindings) this.WriteConfigString(b);
                this.PopIndent();
            this.Write("\t\t</bindings>\r\n\r\n" +

                    "\t\t<!-- Client -->\r\n" +
                    "\t\t<client>\r\n");

                this.PushIndent("\t\t\t");
            foreach(EndpointInfo d in ConfigInfo.Endpoints) this.WriteConfigString(d);
                this.PopIndent();
            this.Write("\t\t</client>\r\n\r\n" +

                    "\t\t<!-- Behaviors -->\r\n" +
                    "\t\t<behaviors>\r\n");

                this.PushIndent("\t\t\t");
            foreach(BehaviourInfo f in ConfigInfo.Behaviours) this.WriteConfigString(f);
                this.PopIndent();
            this.Write("\t\t</behaviors>\r\n" +

                    "\t</system.serviceModel>\r\n" +
                    "</configuration>\r\n");
            return this.GenerationEnvironment.ToString();
        }
        
        #line 11 "D:\Projects\SolraDex.AlyCE\Main\SOURCE\SolraDex.AlyCE.ProjectGenerator\Templates\AppConfigTemplate.tt"
        
            private void WriteConfigString( ConfigInfo cInfo)
            {
                this.WriteLine(cInfo.ToConfigString());
            }
        
        
        #line default
        #line hidden
        
        #line 19 "D:\Projects\SolraDex.AlyCE\Main\SOURCE\SolraDex.AlyCE.ProjectGenerator\Templates\AppConfigTemplate.tt"
        public ServiceConfigInfo ConfigInfo {get; private set;}

        #line default
        #line hidden

        public AppConfigTemplate(ServiceConfigInfo configInfo) { if (configInfo == null) throw new System.ArgumentNullException("configInfo");ConfigInfo = configInfo;}

    }
}
