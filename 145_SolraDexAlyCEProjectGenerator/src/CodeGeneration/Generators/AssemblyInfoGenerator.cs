using System.Text;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration;
using SolraDex.AlyCE.ProjectGenerator.Model.Context;

namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Generators
{
    /// <summary>
    /// Writes the AssemblyInfo.cs of a generated project: title, product, company, copyright and
    /// versions, then the additional assembly attributes as given.
    /// </summary>
    internal sealed class AssemblyInfoGenerator : FileGenerator
    {
        private readonly AssemblyInfo _assemblyInfo;

        public AssemblyInfoGenerator(AssemblyInfo assemblyInfo)
            : base(GenerationContext.Current == null ? null : GenerationContext.Current.FileDeletionStrategy)
        {
            _assemblyInfo = assemblyInfo;
        }

        public void Generate()
        {
            GenerateFile(_assemblyInfo.FileName, TransformText(), Encoding.UTF8);
        }

        internal string TransformText()
        {
            var text = new StringBuilder();
            text.AppendLine("using System.Reflection;");
            text.AppendLine("using System.Runtime.InteropServices;");
            text.AppendLine();
            text.AppendLine(string.Format("[assembly: AssemblyTitle(\"{0}\")]", _assemblyInfo.Title));
            text.AppendLine(string.Format("[assembly: AssemblyProduct(\"{0}\")]", _assemblyInfo.Product));
            text.AppendLine(string.Format("[assembly: AssemblyCompany(\"{0}\")]", _assemblyInfo.Company));
            text.AppendLine(string.Format("[assembly: AssemblyCopyright(\"Copyright \u00a9 {0} {1}\")]", _assemblyInfo.Company, _assemblyInfo.Year));
            text.AppendLine("[assembly: ComVisible(false)]");
            text.AppendLine(string.Format("[assembly: AssemblyVersion(\"{0}\")]", _assemblyInfo.Version));
            text.AppendLine(string.Format("[assembly: AssemblyFileVersion(\"{0}\")]", _assemblyInfo.FileVersion));
            foreach (var information in _assemblyInfo.AdditionalAssemblyInformations)
                text.AppendLine(information);
            return text.ToString();
        }
    }
}
