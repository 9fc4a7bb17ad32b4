/*
 * Builds one C# source file for an indicator range: a public partial class named after the range,
 * with one public member per indicator item returned by MetaDataService.GetIndicatorsByType, plus
 * static GetName and GetDefault methods. The file path joins the indicator location from the file
 * system structure with the range name and a cs extension. The namespace is built from the range's
 * component name, and the usings come from the indicator server settings in ApplicationOptions.
 * When the range's ValueType is Int, the item members and the GetDefault return type switch from
 * string to int.
 */
namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Code
{
    #region using

    using System.Collections.Generic;

    using SolraDex.AlyCE.ProjectGenerator.Config;
    using SolraDex.AlyCE.ProjectGenerator.Extension;
    using SolraDex.AlyCE.ProjectGenerator.IO;
    using SolraDex.AlyCE.ProjectGenerator.Model;
    using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;
    using SolraDex.AlyCE.ProjectGenerator.Services;

    #endregion

    #region Indicator Compilation Unit Generator

    public sealed class IndicatorsCompilationUnitGenerator : ICompilationUnitGenerator
    {
        private readonly string _rangeName;
        private readonly IFileSystemStructure _fileSystemStructure;
        private readonly ProjectType _projectType;
        #region Ctor

        /// <summary>
        /// Stores its arguments without checking them. rangeName becomes the class name, the file
        /// name and the value returned by the generated GetName.
        /// </summary>
        internal IndicatorsCompilationUnitGenerator(string rangeName, IFileSystemStructure fileSystemStructure, ProjectType projectType)
        {
            _rangeName = rangeName;
            _fileSystemStructure = fileSystemStructure;
            _projectType = projectType;
        }

        #endregion

        #region API

        public IEnumerable<CompilationUnit> Generate()
        {
            var compilationUnit = new CompilationUnit();

            var entityLocation = _fileSystemStructure.GetLocationFor(SourceType.Indicator);
            var indicatorsByType = MetaDataService.GetIndicatorsByType(_rangeName);
            compilationUnit.FileName = FileUtils.SetExtension(
                FileUtils.Combine(
                    entityLocation, 
                    _rangeName), 
                "cs");
            // For example, a ComponentName of Sales gives the namespace SolraDex.Alyante.Sales.
            compilationUnit.Namespace = string.Format("SolraDex.Alyante.{0}", indicatorsByType.ComponentName);

            foreach (var indicatorUsing in ApplicationOptions.Component.IndicatorServerSettings.IndicatorServerUsings)
            {
                compilationUnit.Usings.Add(indicatorUsing.Name);
            }

            var classInfo = new ClassInfo
            {
                AccessModifier = AccessModifier.Public,
                IsPartial = true,
                Name = _rangeName,
                Documentation = new DocumentationInfo()
            };
            classInfo.Documentation.AddFragment<SummaryFragment>(string.Format("Rapresent a {0} indicators.", _rangeName));

            var indicatorItems = MetaDataService.GetIndicatorsByType(_rangeName);
            foreach (var indicatorItem in indicatorItems)
            {
                // Each item starts as a public const string named after its Code, and the type is
                // written as String because it comes from typeof(string).Name. An item Value of
                // abc becomes the quoted literal "abc". A null or empty Value becomes the bare
                // literal null.
                var fieldAssignmentInfo = new FieldAssignmentInfo
                {
                    AccessModifier = AccessModifier.Public,
                    IsStatic = false,
                    IsConst = true,
                    Name = indicatorItem.Code,
                    Type = typeof(string).Name,
                    Value = string.Format("{0}", string.IsNullOrEmpty(indicatorItem.Value) ? "null" : "\"" + indicatorItem.Value + "\"")
                };

                // The test reads the ValueType of the whole range, not of the item, so either
                // every item of an Int range is converted or none is.
                if (indicatorItems.ValueType == SolraDex.AlyCE.Protocol.RangeValueType.Int)
                {
                    SetUpFieldForIntValue(indicatorItem, fieldAssignmentInfo);
                }

                // Documentation is built only after SetUpFieldForIntValue has run, so the summary
                // and returns text show the final value. For an Int item with Value 5, that text
                // reads 5 instead of the quoted "5".
                fieldAssignmentInfo.Documentation = new DocumentationInfo();
                fieldAssignmentInfo.Documentation.AddFragment<SummaryFragment>(string.Format("{0} returns {1}", indicatorItem.Description, fieldAssignmentInfo.Value));
                fieldAssignmentInfo.Documentation.AddFragment<ReturnsFragment>(fieldAssignmentInfo.Value);

                classInfo.AddField(fieldAssignmentInfo);
            }

            var nameMethodInfo = new MethodInfo
            {
                AccessModifier = AccessModifier.Public,
                IsStatic = true,
                Name = "GetName",
                ReturnType = typeof(string).Name,
                MethodBody = string.Format("return {0}", _rangeName.Quote()),
                Documentation = new DocumentationInfo()
            };
            nameMethodInfo.Documentation.AddFragment<SummaryFragment>("Returns the indicator name.");
            nameMethodInfo.Documentation.AddFragment<ReturnsFragment>(_rangeName);
            classInfo.AddMethodInfo(nameMethodInfo);

            // The body returns the default item's constant by its Code, so the method's return
            // type has to match the type of the item members. A range with no default item returns
            // null instead.
            var defaultMethod = new MethodInfo
            {
                AccessModifier = AccessModifier.Public,
                IsStatic = true,
                Name = "GetDefault", 
                ReturnType = typeof(string).Name,
                MethodBody = indicatorItems.DefaultItem == null ? "return null" : string.Format("return {0}", indicatorItems.DefaultItem.Code),
                Documentation = new DocumentationInfo()
            };

            // Int32? allows both an int constant and the null body, so it covers ranges with or
            // without a default item.
            if (indicatorItems.ValueType == SolraDex.AlyCE.Protocol.RangeValueType.Int)
            {
                defaultMethod.ReturnType = string.Format("{0}?", typeof(int).Name);
            }

            defaultMethod.Documentation.AddFragment<SummaryFragment>("Returns the indicator default.");
            defaultMethod.Documentation.AddFragment<ReturnsFragment>(indicatorItems.DefaultItem == null ? "null" : indicatorItems.DefaultItem.Code);
            classInfo.AddMethodInfo(defaultMethod);

            compilationUnit.AddClass(classInfo);

            // Exactly one compilation unit is produced for each range.
            return new[] { compilationUnit };
        }

        /// <summary>
        /// Turns a string constant into an int member; a null or empty Value becomes a static readonly int?
        /// field, since a const int cannot hold null.
        /// </summary>
        private static void SetUpFieldForIntValue(SolraDex.AlyCE.Protocol.RangeValueItem indicatorItems, FieldAssignmentInfo field)
        {
            field.Type = typeof(int).Name;
            int valueAsInt = 0;
            // For example, a Value of 42 parses, so the field value becomes the unquoted 42 and
            // the member stays a const of type Int32.
            if (!string.IsNullOrEmpty(indicatorItems.Value) && int.TryParse(indicatorItems.Value, out valueAsInt))
            {
                field.Value = string.Format("{0}", valueAsInt);
            }

            // A null or empty Value becomes a static readonly int? holding null.
            if (string.IsNullOrEmpty(indicatorItems.Value))
            {
                field.IsConst = false;
                field.IsStatic = true;
                field.IsReadOnly = true;
                field.Type = string.Format("{0}?", typeof(int).Name);
            }
        }

        #endregion
    }

    #endregion
}
