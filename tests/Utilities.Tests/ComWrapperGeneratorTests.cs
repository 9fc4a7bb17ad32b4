using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using SolraDex.AlyCE.COMWrapperGenerator;
using TLI;
using Xunit;

namespace Utilities.Tests
{
    /// <summary>
    /// 126: the model and the wrapper files generated from a type library description given here
    /// (TLI interfaces) into a project given here (EnvDTE interfaces).
    /// </summary>
    public class ComWrapperGeneratorTests : IDisposable
    {
        private readonly string _dir = Path.Combine(Path.GetTempPath(), "k4tli_" + Guid.NewGuid().ToString("N"));

        public ComWrapperGeneratorTests()
        {
            Directory.CreateDirectory(_dir);
        }

        public void Dispose()
        {
            Directory.Delete(_dir, true);
        }

        // The TLI and EnvDTE interfaces are embedded interop types of the generator's assembly: the
        // fakes are made from their runtime types.
        private static readonly System.Reflection.Assembly Generator = typeof(COMWrapperGeneratorExecutor).Assembly;

        private static object Fake(string typeName, Dictionary<string, object> values)
        {
            var of = typeof(InterfaceFake).GetMethod("Of").MakeGenericMethod(Generator.GetType(typeName, true));
            return of.Invoke(null, new object[] { values });
        }

        private static object Kind(string enumName, int value)
        {
            return Enum.ToObject(Generator.GetType(enumName, true), value);
        }

        private static object VarType(TliVarType type)
        {
            return Fake("TLI.VarTypeInfo", new Dictionary<string, object> { { "VarType", type } });
        }

        private static object Member(string name, int invokeKind, TliVarType returns, params object[] parameters)
        {
            return Fake("TLI.MemberInfo", new Dictionary<string, object>
            {
                { "Name", name }, { "InvokeKind", Kind("TLI.InvokeKinds", invokeKind) }, { "ReturnType", VarType(returns) }, { "AttributeMask", (short)0 },
                { "Parameters", Fake("TLI.Parameters", new Dictionary<string, object> { { "Item", parameters.ToList() } }) },
            });
        }

        private static object Parameter(string name, TliVarType type)
        {
            return Fake("TLI.ParameterInfo", new Dictionary<string, object> { { "Name", name }, { "VarTypeInfo", VarType(type) } });
        }

        private static object MemberList(params object[] members)
        {
            return Fake("TLI.Members", new Dictionary<string, object> { { "Item", members.ToList() } });
        }

        private static object Type(string name, TypeKinds kind, object members, params object[] interfaces)
        {
            return Fake("TLI.TypeInfo", new Dictionary<string, object>
            {
                { "Name", name }, { "TypeKind", kind }, { "AttributeMask", (short)0 }, { "Members", members },
                { "Interfaces", Fake("TLI.Interfaces", new Dictionary<string, object> { { "Item", interfaces.ToList() } }) },
            });
        }

        private static object Interface(string name, object members)
        {
            return Fake("TLI.InterfaceInfo", new Dictionary<string, object> { { "Name", name }, { "Members", members }, { "GUID", "{0A1B2C3D-0000-0000-0000-000000000001}" } });
        }

        private const int Func = 1, PropertyGet = 2, PropertyPut = 4;

        private static TypeLibInfo Library()
        {
            var rosso = Fake("TLI.MemberInfo", new Dictionary<string, object> { { "Name", "Rosso" }, { "Value", 0 } });
            var verde = Fake("TLI.MemberInfo", new Dictionary<string, object> { { "Name", "Verde" }, { "Value", 1 } });
            var articolo = Interface("_CLSART", MemberList(
                Member("Codice", PropertyGet, TliVarType.VT_BSTR),
                Member("Codice", PropertyPut, TliVarType.VT_VOID, Parameter("RHS", TliVarType.VT_BSTR)),
                Member("Calcola", Func, TliVarType.VT_R8, Parameter("Qta", TliVarType.VT_I4))));
            var types = new List<object>
            {
                Type("Colore", TypeKinds.TKIND_ENUM, MemberList(rosso, verde)),
                Type("CLSART", TypeKinds.TKIND_COCLASS, MemberList(), articolo),
                Type("__CLSART", TypeKinds.TKIND_DISPATCH, MemberList(), articolo),
                Type("CLSNONSCELTA", TypeKinds.TKIND_COCLASS, MemberList(), articolo),
            };
            return InterfaceFake.Of<TypeLibInfo>(new Dictionary<string, object>
            {
                { "Name", "MAGAZZINO" }, { "TypeInfoCount", (short)types.Count },
                { "TypeInfos", Fake("TLI.TypeInfos", new Dictionary<string, object> { { "Item", types } }) },
            });
        }

        private object Project(List<string> added)
        {
            var rootNamespace = Fake("EnvDTE.Property", new Dictionary<string, object> { { "Value", "Magazzino" } });
            return Fake("EnvDTE.Project", new Dictionary<string, object>
            {
                { "FileName", Path.Combine(_dir, "Magazzino.csproj") },
                { "Object", Fake("VSLangProj.VSProject", new Dictionary<string, object>
                    { { "References", Fake("VSLangProj.References", new Dictionary<string, object> { { "Item", new List<object>() } }) } }) },
                { "Properties", Fake("EnvDTE.Properties", new Dictionary<string, object> { { "Item", new Func<object, object>(name => rootNamespace) } }) },
                { "ProjectItems", Fake("EnvDTE.ProjectItems", new Dictionary<string, object>
                    { { "AddFromFile", new Func<string, object>(file => { added.Add(file); return null; }) } }) },
            });
        }

        [Fact]
        public void TypeLibrary_BuildsModelAndGeneratesTheCheckedWrappers()
        {
            var executor = COMWrapperGeneratorExecutor.GetInstance();
            executor.TypeLibInfo = Library();
            executor.BuildModel();

            Assert.Equal("MAGAZZINO", executor.Model.Name);
            Assert.Equal(new[] { "CLSART", "CLSNONSCELTA" }, executor.Model.ClassType.Elements.Select(e => e.Name));
            Assert.Equal(new[] { "Colore" }, executor.Model.EnumType.Elements.Select(e => e.Name));
            executor.Model.EnumType.Elements.Single().IsChecked = true;
            executor.Model.ClassType.Elements.First().IsChecked = true;

            var added = new List<string>();
            executor.GetType().GetMethod("GenerateCode", new[] { Generator.GetType("EnvDTE.Project") }).Invoke(executor, new[] { Project(added) });

            var folder = Path.Combine(_dir, "COMInterfaces");
            Assert.Equal(new[] { Path.Combine(folder, "Colore.cs"), Path.Combine(folder, "CLSART.cs") }, added);
            var enumCode = File.ReadAllText(added[0]);
            Assert.Contains("namespace Magazzino.COMInterfaces", enumCode);
            Assert.Contains("public enum Colore", enumCode);
            Assert.Contains("Rosso = 0,", enumCode);
            Assert.Contains("Verde = 1\n", enumCode);
            var classCode = File.ReadAllText(added[1]);
            Assert.Contains("public interface CLSART : IDisposable", classCode);
            Assert.Contains("string Codice { get; set; }", classCode);
            Assert.Contains("double Calcola(int Qta);", classCode);
            Assert.False(File.Exists(Path.Combine(folder, "CLSNONSCELTA.cs")));
        }

        [Fact]
        public void OptionalStringParameter_IsWrittenAsAStringLiteral()
        {
            var titolo = Fake("TLI.ParameterInfo", new Dictionary<string, object>
                { { "Name", "Titolo" }, { "VarTypeInfo", VarType(TliVarType.VT_BSTR) }, { "Default", true }, { "DefaultValue", "Copia" } });
            var stampa = Interface("_CLSDOC", MemberList(Member("Stampa", Func, TliVarType.VT_VOID, titolo)));
            var types = new List<object> { Type("CLSDOC", TypeKinds.TKIND_COCLASS, MemberList(), stampa) };
            var executor = COMWrapperGeneratorExecutor.GetInstance();
            executor.TypeLibInfo = InterfaceFake.Of<TypeLibInfo>(new Dictionary<string, object>
            {
                { "Name", "DOCUMENTI" }, { "TypeInfoCount", (short)types.Count },
                { "TypeInfos", Fake("TLI.TypeInfos", new Dictionary<string, object> { { "Item", types } }) },
            });
            executor.BuildModel();
            executor.Model.ClassType.Elements.Single().IsChecked = true;

            var added = new List<string>();
            executor.GetType().GetMethod("GenerateCode", new[] { Generator.GetType("EnvDTE.Project") }).Invoke(executor, new[] { Project(added) });

            Assert.Contains("void Stampa(string Titolo = \"Copia\");", File.ReadAllText(added.Single()));
        }

        [Fact]
        public void InitModel_MissingLibraryOrNoTypeLibraryReader_Fails()
        {
            var executor = COMWrapperGeneratorExecutor.GetInstance();
            Assert.Throws<ArgumentNullException>(() => executor.InitModel(""));
            Assert.Throws<InvalidOperationException>(() => executor.InitModel(Path.Combine(_dir, "none.dll")));

            var library = Path.Combine(_dir, "lib.dll");
            File.WriteAllBytes(library, new byte[] { 0x4d, 0x5a });
            var error = Assert.Throws<InvalidOperationException>(() => executor.InitModel(library));
            Assert.StartsWith("Invalid COM Object", error.Message);
        }
    }
}
