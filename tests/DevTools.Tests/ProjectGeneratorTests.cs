using System;
using System.IO;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.GenerationOptions;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Solution;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions;
using SolraDex.AlyCE.ProjectGenerator.Workflows;
using Xunit;

namespace DevTools.Tests
{
    /// <summary>
    /// 145 generates the sources and the solution of a component from its metadata (the test
    /// module of the fake metadata database: biz OrdineBiz, entities Ordine and RigaOrdine), with
    /// the settings of Generator.config.
    /// </summary>
    [Collection("Session")]
    public class ProjectGeneratorTests
    {
        private static string NewFolder()
        {
            var folder = Path.Combine(Path.GetTempPath(), "k6gen_" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            return folder;
        }

        private static object ServerStructure(string folder)
        {
            return Generator.New("SolraDex.AlyCE.ProjectGenerator.Model.FileSystemStructure", Path.Combine(folder, "SolraDex.Alyante.Test"), new ISourceMappingFragment[]
            {
                new SourceMappingFragment(SourceType.Entity, "Entities"),
                new SourceMappingFragment(SourceType.ServerObjectParamInfo, "Entities"),
                new SourceMappingFragment(SourceType.BizInterfaces, "Interfaces"),
                new SourceMappingFragment(SourceType.ServerBiz, "Biz"),
                new SourceMappingFragment(SourceType.Dal, "Dal")
            });
        }

        [Fact]
        public void ServerSources_AreGeneratedFromTheMetadata()
        {
            var folder = NewFolder();
            using (new MetadataSession(true))
            using (GenerationContextScopeBuilder.CreateScope(new AggregateOptions { GenerateCode = true, ProjectType = ProjectType.Server, DisableTfsIntegration = true }, new RecordingOutputManager()))
            {
                var biz = DescriptorProvider.Instance.FindDescriptorsFromBizName("OrdineBiz");
                var holder = Generator.New("SolraDex.AlyCE.ProjectGenerator.Model.Dependency.BizHolder", biz);
                var generator = Generator.New("SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Generators.ComponentGenerator");
                Generator.Call(generator, "GenerateServerSources", holder, ServerStructure(folder));
            }

            var entity = File.ReadAllText(Path.Combine(folder, "SolraDex.Alyante.Test", "Entities", "Ordine.cs"));
            Assert.Contains("namespace SolraDex.Alyante.Test", entity);
            // A transaction entity keeps its original values; its key is a nested class.
            Assert.Contains("public partial class Ordine : BaseOriginalValueTrackingEntity, IEntityWithTypedKey<Ordine.OrdineKey>", entity);
            Assert.Contains("public partial class OrdineKey : BaseKey", entity);
            Assert.Contains("[MaxTextLengthAttribute(40)]", entity);
            Assert.Contains("OnPropertyChanged(\"Cliente\");", entity);
            // The rows relation is a collection of the rows' set, and the key decides equality.
            Assert.Contains("public RigaOrdineSet Righe", entity);
            Assert.Contains("if (!object.Equals(Numero, other.Numero))", entity);
            Assert.Contains("public const String TableName = \"ORD_TESTATA\";", entity);
            Assert.Contains("public partial class OrdineSet : EntityCollection<Ordine>", entity);
            Assert.True(File.Exists(Path.Combine(folder, "SolraDex.Alyante.Test", "Entities", "RigaOrdine.cs")));
            // Biz and data layer go to the biz assembly's folder.
            var dal = File.ReadAllText(Path.Combine(folder, "SolraDex.Alyante.Biz.Test", "Dal", "OrdineBizDal.cs"));
            Assert.Contains("BaseDal<Ordine, Ordine.OrdineKey, OrdineSet>", dal);
            Assert.True(File.Exists(Path.Combine(folder, "SolraDex.Alyante.Biz.Test", "Biz", "OrdineBiz.cs")));
        }

        [Fact]
        public void Solution_IsWrittenAsPremakeScript()
        {
            var folder = NewFolder();
            using (GenerationContextScopeBuilder.CreateScope(new AggregateOptions { GenerateCode = true, ProjectType = ProjectType.Server, DisableTfsIntegration = true }, new RecordingOutputManager()))
            {
                var generator = Generator.New("SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Solution.ComponentsSolutionGenerator");
                var script = (string)Generator.Call(generator, "GenerateSolution", ServerStructure(folder), ProjectType.Server,
                    new SolutionGenParameter("Vendite", "SolraDex.Alyante.Test", new[] { "SolraDex.Alyante.Base" }, ComponentReferenceType.Standard));

                var text = File.ReadAllText(script);
                Assert.Equal("Vendite.Server.lua", Path.GetFileName(script));
                Assert.Contains("solution \"Vendite.Server\"", text);
                Assert.Contains("configurations { \"Debug\" }", text);
                Assert.Contains("project \"SolraDex.Alyante.Test\"", text);
                // The biz library links the main project; the tests link it too.
                Assert.Contains("project \"SolraDex.Alyante.Biz.Test\"", text);
                Assert.Contains("project \"SolraDex.Alyante.Test.Tests\"", text);
                Assert.Contains("links { \"System\",\"SolraDexAlyCECommon\",\"SolraDex.Alyante.Base\",\"SolraDex.Alyante.Test\" }", text);
                Assert.Contains("defines { \"DEBUG\" }", text);
            }
        }
    }
}
