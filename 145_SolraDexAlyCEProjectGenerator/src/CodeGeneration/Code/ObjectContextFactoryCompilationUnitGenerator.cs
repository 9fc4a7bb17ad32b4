/*
 * Produces one compilation unit holding a public factory class that derives from
 * ObjectContextFactory and is named after the configured object context class with "Factory"
 * appended. The constructor only stores the target file name, the namespace and the assembly
 * names. Generate reads everything else from ApplicationOptions.Edmx.ObjectContextSettings each
 * time it runs. The class model gets a private string-array field listing the assembly names, two
 * protected read-only overrides (one returning the context type, one returning that field) and the
 * configured usings.
 */
using System.Collections.Generic;
using System.Linq;

using SolraDex.AlyCE.ProjectGenerator.Common;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;

namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Code {
    public sealed class ObjectContextFactoryCompilationUnitGenerator : ICompilationUnitGenerator {
        private readonly string _fileName;
        private readonly string _namespace;
        private readonly IEnumerable<string> _assemblyNames;

        public ObjectContextFactoryCompilationUnitGenerator(string fileName, string @namespace, IEnumerable<string> assemblyNames) {
            _fileName = fileName;
            _namespace = @namespace;
            _assemblyNames = assemblyNames;
        }

        public IEnumerable<CompilationUnit> Generate() {
            var unit = new CompilationUnit {
                FileName = _fileName,
                Namespace = _namespace
            };

            var classInfo = new ClassInfo {
                Name = ApplicationOptions.Edmx.ObjectContextSettings.ClassName + "Factory",
                AccessModifier = AccessModifier.Public,
                BaseClass = "ObjectContextFactory"
            };

            // Type is the CLR short name "String[]". The doubled braces in the format emit literal
            // braces, so assembly names A and B give the initializer new[] {"A","B"}.
            FieldAssignmentInfo contextAssemblies = new FieldAssignmentInfo {
                AccessModifier = AccessModifier.Private,
                Type = typeof(string[]).Name,
                Name = "assemblies",
                Value = string.Format("new[] {{{0}}}", string.Join(",", _assemblyNames.Select(a => "\"" + a + "\"")))
            };

            var objectContextTypeProperty = new ReadonlyProperty {
                Name = "ObjectContextType",
                IsOverride = true,
                Type = typeof(System.Type).Name,
                AccessModifier = AccessModifier.Protected
            };
            objectContextTypeProperty.ReturnStatements.Add(string.Format("return typeof({0});", ApplicationOptions.Edmx.ObjectContextSettings.ClassName));

            var objectContextAssembliesProperty = new ReadonlyProperty {
                Name = "ObjectContextAssemblies",
                IsOverride = true,
                Type = typeof(string[]).Name,
                AccessModifier = AccessModifier.Protected
            };
            // The return statement refers to the field through contextAssemblies.Name, so it
            // follows any change to the field name above.
            objectContextAssembliesProperty.ReturnStatements.Add(string.Format("return {0};", contextAssemblies.Name));

            classInfo.AddField(contextAssemblies);
            classInfo.AddProperty(objectContextTypeProperty);
            classInfo.AddProperty(objectContextAssembliesProperty);

            foreach (var use in ApplicationOptions.Edmx.ObjectContextSettings.Usings) {
                unit.Usings.Add(use.Name);
            }

            unit.AddClass(classInfo);
            return new[] {
                unit
            };
        }
    }
}
