/*
 * Builds the in-memory model of one unit test source file for a server-side business descriptor,
 * ready for later output. Generate creates a single CompilationUnit and its one test class,
 * choosing names and the test method by the SourceType given to the constructor. ServerBiz
 * produces a test that reads an entity by key. Any other type produces a test that validates a new
 * entity. Every generated class also gets initialize and cleanup methods that open and close a
 * session around each test.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Descriptors;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Extension.Metadata;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Instructions;

namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Code
{
    public sealed class UnitTestServerCompilationUnitGenerator : ICompilationUnitGenerator
    {
        private readonly IBizDescriptor _bizDescriptor;
        private readonly IFileSystemStructure _fileSystemStructure;
        /// <summary>
        /// Only ServerBiz is checked anywhere, so every other SourceType value takes the
        /// entity-root path for file name, class name and test method.
        /// </summary>
        private readonly SourceType _type;

        /// <summary>
        /// These strings serve both as attribute names on the generated code and, for init and
        /// cleanup, as the generated method names.
        /// </summary>
        private const string TESTCLASS_ATTRIBUTE = "TestClass";
        private const string TESTINIT_ATTRIBUTE = "TestInitialize";
        private const string TESTCLEANUP_ATTRIBUTE = "TestCleanup";
        private const string TESTMETHOD_ATTRIBUTE = "TestMethod";

        public UnitTestServerCompilationUnitGenerator(IBizDescriptor bizDescriptor, IFileSystemStructure fileSystemStructure, SourceType type)
        {
            _bizDescriptor = bizDescriptor;
            _fileSystemStructure = fileSystemStructure;
            _type = type;

        }

        public IEnumerable<CompilationUnit> Generate()
        {
            var unitTestServer = new CompilationUnit { Header = false };
            GetCompilationUnitName(unitTestServer);
            // The test namespace is the server project namespace plus ".Tests". For example,
            // "X.Server" becomes "X.Server.Tests".
            unitTestServer.Namespace = _bizDescriptor.GetNamespace(ProjectType.Server) + ".Tests";

            var bizSettingsSection = ApplicationOptions.Component.BizSettings;
            var usings = bizSettingsSection.UnitTestUsings;

            // Configured usings are added in configuration order with no duplicate check. The
            // entity root namespace goes last so generated code can name the entity and key types
            // unqualified.
            foreach (UsingElement uElement in usings)
            {
                unitTestServer.Usings.Add(uElement.Name);
            }
            unitTestServer.Usings.Add(_bizDescriptor.EntityRoot.GetNamespace());

            var unitTestClass = new ClassInfo();
            GetClassName(unitTestClass);
            unitTestClass.Attributes.Add(TESTCLASS_ATTRIBUTE);

            // Initialize and cleanup go in first, then exactly one test method. The test method
            // takes the class name because its own name is prefixed with it.
            unitTestClass.AddMethodInfo(CreateTestInitializeMethod());
            unitTestClass.AddMethodInfo(CreateTestCleanUpMethod());
            if (_type == SourceType.ServerBiz)
                unitTestClass.AddMethodInfo(CreateTestBizReadMethod(unitTestClass.Name));
            else
                unitTestClass.AddMethodInfo(CreateTestValidateEntityMethod(unitTestClass.Name));

            unitTestServer.AddClass(unitTestClass);
            // The unit is always returned alone, wrapped in a one-element array to fit the
            // interface.
            return new[] { unitTestServer };
        }

        private void GetClassName(ClassInfo unitTestClass)
        {
            // Both branches append "Tests", but the base name comes from the biz descriptor in one
            // case and the entity root in the other.
            if (_type == SourceType.ServerBiz)
                unitTestClass.Name = _bizDescriptor.GetClassName(ProjectType.Server) + "Tests";
            else
                unitTestClass.Name = _bizDescriptor.EntityRoot.GetClassName() + "Tests";

        }

        private void GetCompilationUnitName(CompilationUnit cu)
        {
            if (_type == SourceType.ServerBiz)
                cu.FileName = _bizDescriptor.GetCompilationUnitName(ProjectType.UnitTestServer, _fileSystemStructure);
            else
                cu.FileName = _bizDescriptor.EntityRoot.GetCompilationUnitName(_fileSystemStructure, ProjectType.UnitTestServer);

        }

        private MethodInfo CreateTestBizReadMethod(string className)
        {
            var method = new InstructionMethodInfo<CodeLine>();
            method.Name = className + "_ReadTest";
            method.Attributes.Add(TESTMETHOD_ATTRIBUTE);
            // typeof(void).Name is "Void". Lowercasing it gives the C# keyword "void".
            method.ReturnType = typeof(void).Name.ToLower();

            string keyType = _bizDescriptor.EntityRoot.GetEntityKeyName(true);

            method.AddInstructionToMethodBody(new CodeLine("IBizFactory factory = new BizFactory();"));
            // {0} appears twice, so a BizName of "Order" yields "IOrder biz =
            // factory.CreateBiz<IOrder>();".
            method.AddInstructionToMethodBody(new CodeLine(string.Format("I{0} biz = factory.CreateBiz<I{0}>();", _bizDescriptor.BizName)));
            method.AddInstructionToMethodBody(new CodeLine(string.Format("{0} key = biz.CreateKey();", keyType)));
            // This placeholder is emitted into the test. Until a key for an existing row is filled
            // in, the generated assertion on the read result fails.
            method.AddInstructionToMethodBody(new CodeLine("// Populate key here..."));
            method.AddInstructionToMethodBody(new CodeLine(string.Format("{0} entity = biz.Read(key);", _bizDescriptor.EntityRoot.EntityName)));
            method.AddInstructionToMethodBody(new CodeLine("Assert.IsNotNull(entity, \"There are no entities with this key. Check if key value exists in database!\");"));

            return method;
        }

        private MethodInfo CreateTestValidateEntityMethod(string className)
        {
            var method = new InstructionMethodInfo<CodeLine>();
            method.Name = className + "_ValidateTest";
            method.Attributes.Add(TESTMETHOD_ATTRIBUTE);
            method.ReturnType = typeof(void).Name.ToLower();

            method.AddInstructionToMethodBody(new CodeLine("IBizFactory factory = new BizFactory();"));
            method.AddInstructionToMethodBody(new CodeLine(string.Format("I{0} biz = factory.CreateBiz<I{0}>();", _bizDescriptor.BizName)));
            method.AddInstructionToMethodBody(new CodeLine(string.Format("{0} entity = biz.CreateEntity();", _bizDescriptor.EntityRoot.EntityName)));
            method.AddInstructionToMethodBody(new CodeLine("// Populate entity here..."));
            method.AddInstructionToMethodBody(new CodeLine("IList<ValidationResult> errors = new List<ValidationResult>();"));
            method.AddInstructionToMethodBody(new CodeLine("bool result = entity.Validate(errors);"));
            // No string.Format wraps this literal, so {0} is emitted as written. The generated
            // Assert call fills it with errors.Count when the test runs.
            method.AddInstructionToMethodBody(new CodeLine("Assert.IsTrue(result, \"Entity contains {0} errors, See errors list in debug mode for more details!\", errors.Count);"));

            return method;
        }

        private MethodInfo CreateTestCleanUpMethod()
        {
            // Init and cleanup use a plain MethodInfo with a single text body, not an instruction
            // list, and reuse the attribute name as the method name.
            var method = new MethodInfo();
            method.Attributes.Add(TESTCLEANUP_ATTRIBUTE);
            method.Name = TESTCLEANUP_ATTRIBUTE;
            method.ReturnType = typeof(void).Name.ToLower();
            method.MethodBody = "SessionUtils.SessionTerminate()";

            return method;
        }



        private MethodInfo CreateTestInitializeMethod()
        {
            var method = new MethodInfo();
            method.Attributes.Add(TESTINIT_ATTRIBUTE);
            method.Name = TESTINIT_ATTRIBUTE;
            method.ReturnType = typeof(void).Name.ToLower();
            method.MethodBody = "SessionUtils.SessionInitialize()";

            return method;
        }

    }
}
