using System;
using SolraDex.AlyCE.ProjectGenerator.Extension;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;

namespace SolraDex.AlyCE.ProjectGenerator.Templates
{
    #region
    using System;
    using SolraDex.AlyCE.ProjectGenerator.Extension;
    using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;
    #endregion

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.TextTemplating", "12.0.0.0")]
    public class ObjectContextTemplate : CompilationUnitTemplate
    {
        public override string TransformText()
        {
            base.TransformText();
            
            #line 47 "ObjectContextTemplate.tt"
            this.Write("\r\n");
            #line default
            #line hidden

            return this.GenerationEnvironment.ToString();
        }

        internal void WriteProperty(Property prop)
        {
            WriteAttributes(prop);
            
            #line 40 "ObjectContextTemplate.tt"
     this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.AccessModifier.ToCode()));
            
            #line default
            #line hidden
            
            #line 40 "ObjectContextTemplate.tt"
                                                          this.Write(" ObjectSet<");
            
            #line default
            #line hidden
            
            #line 40 "ObjectContextTemplate.tt"
                                                                                 this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
            
            #line default
            #line hidden
            
            #line 40 "ObjectContextTemplate.tt"
                                                                                             this.Write("> ");
            
            #line default
            #line hidden
            
            #line 40 "ObjectContextTemplate.tt"
                                                                                              this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
            
            #line default
            #line hidden
            
            #line 40 "ObjectContextTemplate.tt"
                                                                                                                   this.Write(";\r\n\r\n");
            
            #line default
            #line hidden
            
            #line 41 "ObjectContextTemplate.tt"
     this.Write(this.ToStringHelper.ToStringWithCulture(prop.AccessModifier.ToCode()));
            
            #line default
            #line hidden
            
            #line 41 "ObjectContextTemplate.tt"
                                                       this.Write(" ObjectSet<");
            
            #line default
            #line hidden
            
            #line 41 "ObjectContextTemplate.tt"
                                                                              this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
            
            #line default
            #line hidden
            
            #line 41 "ObjectContextTemplate.tt"
                                                                                          this.Write("> ");
            
            #line default
            #line hidden
            
            #line 41 "ObjectContextTemplate.tt"
                                                                                           this.Write(this.ToStringHelper.ToStringWithCulture(prop.Name));
            
            #line default
            #line hidden
            
            #line 41 "ObjectContextTemplate.tt"
                                                                                                           this.Write("\r\n{\r\n\tget \r\n\t{ \r\n\t\tif (");
            
            #line default
            #line hidden
            
            #line 44 "ObjectContextTemplate.tt"
                     this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
            
            #line default
            #line hidden
            
            #line 44 "ObjectContextTemplate.tt"
                                                                          this.Write(" == null)\r\n\t\t{\r\n\t\t\t");
            
            #line default
            #line hidden
            
            #line 46 "ObjectContextTemplate.tt"
                 this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
            
            #line default
            #line hidden
            
            #line 46 "ObjectContextTemplate.tt"
                                                                             this.Write(" = base.AddNewObjectSet<");
            
            #line default
            #line hidden
            
            #line 46 "ObjectContextTemplate.tt"
                                                                                                                 this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
            
            #line default
            #line hidden
            
            #line 46 "ObjectContextTemplate.tt"
                                                                                                                             this.Write(">();\r\n\t\t}\r\n\t\treturn ");
            
            #line default
            #line hidden
            
            #line 48 "ObjectContextTemplate.tt"
                    this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
            
            #line default
            #line hidden
            
            #line 48 "ObjectContextTemplate.tt"
                                                                         this.Write(";\r\n\t}\r\n}\r\n");
        }

        public ObjectContextTemplate(CompilationUnit compilationUnit) : base(compilationUnit) { }
    }
}
