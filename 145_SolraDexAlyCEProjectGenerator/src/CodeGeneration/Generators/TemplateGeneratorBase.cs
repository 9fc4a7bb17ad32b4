/*
 * Gives derived generators one shared path from a compilation-unit generator to files on disk.
 * Each unit returned by Generate is rendered to text by a template and written through the
 * inherited GenerateFile at the unit's FileName. The deletion strategy goes to the FileGenerator
 * base, and the output manager is kept for derived classes to report progress.
 */
using System;
using System.Collections.Generic;
using System.Text;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Code;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.Templates;
using SolraDex.AlyCE.ProjectGenerator.Utils;

namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Generators
{
    internal abstract class TemplateGeneratorBase : FileGenerator
    {
        protected readonly IOutputManager OutputManager;

        protected TemplateGeneratorBase(IOutputManager outputManager, IFileDeletionStrategy deletionStrategy)
            : base(deletionStrategy)
        {
            OutputManager = outputManager;
        }

        protected void TransformTemplate(TransformTemplateAction transformTemplate, string location)
        {
            // Any call that does not name an encoding writes UTF-8.
            TransformTemplate(transformTemplate, location, Encoding.UTF8);
        }
        protected void TransformTemplate(TransformTemplateAction transformTemplate, string location, Encoding encoding)
        {
            Check.NotNull(location);
            Check.NotNull(transformTemplate);

            // The template runs only after both checks pass, and its whole text exists before
            // GenerateFile receives it.
            GenerateFile(location, transformTemplate(), encoding);
        }

        protected void GenerateCode(ICompilationUnitGenerator generator)
        {
            if (generator == null) throw new ArgumentNullException("generator");

            // Each unit is written before the next one is taken, so if a later unit fails, the
            // files for earlier units are already written.
            IEnumerable<CompilationUnit> compilationUnits = generator.Generate();
            foreach (CompilationUnit cu in compilationUnits)
            {
                var template = new CompilationUnitTemplate(cu);
                var templateTransformFunc = new TransformTemplateAction(template.TransformText);
                string fileName = cu.FileName;
                TransformTemplate(templateTransformFunc, fileName);
            }
        }
        /// <summary>
        /// Same loop, but the caller picks the template for each unit, as ComponentGenerator does
        /// with EntityTemplate; templateFactory is called once per unit.
        /// </summary>
        protected void GenerateCode(ICompilationUnitGenerator generator, Func<CompilationUnit, ITextTemplate> templateFactory)
        {
            if (generator == null) throw new ArgumentNullException("generator");
            if (templateFactory == null) throw new ArgumentNullException("templateFactory");

            IEnumerable<CompilationUnit> compilationUnits = generator.Generate();
            foreach (CompilationUnit cu in compilationUnits)
            {
                ITextTemplate template = templateFactory(cu);
                var templateTransformFunc = new TransformTemplateAction(template.TransformText);
                string fileName = cu.FileName;
                TransformTemplate(templateTransformFunc, fileName);
            }
        }
    }
}
