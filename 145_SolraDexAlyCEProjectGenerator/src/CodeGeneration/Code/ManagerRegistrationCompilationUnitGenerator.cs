/*
 * Generates Registration.cs at the manager location. The file holds an empty public partial class
 * Registration that derives from BaseRegistration, in the namespace formed by the assembly name
 * plus Managers. Its usings come from a fixed list in this class instead of from
 * ApplicationOptions. Because the class is partial, another file can declare further members of
 * the same Registration class.
 */
namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Code
{
    using System;
    using System.Collections.Generic;
    using System.Data.EntityClient;
    using System.IO;

    using SolraDex.AlyCE.ProjectGenerator.Config;
    using SolraDex.AlyCE.ProjectGenerator.Extension;
    using SolraDex.AlyCE.ProjectGenerator.Model;
    using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;

    public class ManagerRegistrationCompilationUnitGenerator : ICompilationUnitGenerator
    {
        #region Fields

        private IFileSystemStructure _fileSystemStructure;
        private string _assemblyName;

        #endregion

        /// <summary>
        /// These fixed usings are copied into the unit in list order on every Generate call. The
        /// list is held per instance.
        /// </summary>
        private readonly IList<string> ClassUsings = new List<string>
                                                     {
                                                         "System",
                                                         "System.Collections.Generic",
                                                         "SolraDex.AlyCE.Services.Managers.IoC",
                                                     };

        #region Ctor

        public ManagerRegistrationCompilationUnitGenerator(string assemblyName, IFileSystemStructure fileSystemStructure)
        {
            if (string.IsNullOrEmpty("assembyName"))
            {
                throw new ArgumentNullException("assemblyName");
            }

            // A null file system structure throws ArgumentNullException, since Generate needs it
            // to find the manager location.
            if (fileSystemStructure == null)
            {
                throw new ArgumentNullException("fileSystemStructure");
            }

            _fileSystemStructure = fileSystemStructure;
            _assemblyName = assemblyName;
        }

        #endregion

        public IEnumerable<CompilationUnit> Generate()
        {
            var compilationUnit = new CompilationUnit();
            var fileName = "Registration";
            var entityLocation = _fileSystemStructure.GetLocationFor(SourceType.Manager);

            compilationUnit.FileName = Path.Combine(entityLocation, string.Format("{0}.{1}", fileName, "cs"));
            // For example, an assembly name of MyApp gives the namespace MyApp.Managers.
            compilationUnit.Namespace = string.Format("{0}.Managers", _assemblyName);

            foreach (var usingElement in ClassUsings)
            {
                compilationUnit.Usings.Add(usingElement);
            }

            BuildClass(compilationUnit);

            return new[] { compilationUnit };
        }

        /// <summary>
        /// Unlike BuildManagerClass, this method adds the class straight to the given unit and
        /// returns nothing. The class has no fields or members of its own.
        /// </summary>
        private void BuildClass(CompilationUnit unit)
        {
            var classInfo = new ClassInfo
             {
                 IsStatic = false,
                 AccessModifier = AccessModifier.Public,
                 IsPartial = true,
                 IsCustom = false,
                 Name = "Registration",
                 BaseClass = "BaseRegistration"
             };

            unit.AddClass(classInfo);
        }
    }
}
