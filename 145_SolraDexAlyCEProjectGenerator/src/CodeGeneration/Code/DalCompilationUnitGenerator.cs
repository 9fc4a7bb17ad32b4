/*
 * Builds the data-access compilation unit for a biz descriptor: one Dal class named by its Dal
 * descriptor, plus, for a horizontal hierarchy, one {ClassName}Dal class per derived entity at any
 * depth, all in the server biz namespace. Usings come from the long-operation or standard Dal
 * settings depending on the Dal type, while access modifier and partial flag always come from
 * DalSettings. Each class overrides MetaDataBizName with a quoted name. No marker is checked, so
 * repeated calls each produce a unit.
 */
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Extension;
using SolraDex.AlyCE.ProjectGenerator.Extension.Metadata;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Code
{
	public sealed class DalCompilationUnitGenerator : ICompilationUnitGenerator
	{
		private readonly IDalDescriptor _dalDescriptor;
		private readonly IBizDescriptor _bizDescriptor;
		private readonly IFileSystemStructure _fileSystemStructure;

		internal DalCompilationUnitGenerator(IBizDescriptor bizDescriptor, IFileSystemStructure fileSystemStructure)
		{
			_bizDescriptor = bizDescriptor;
			_fileSystemStructure = fileSystemStructure;
			// The Dal descriptor is read from bizDescriptor once here, so bizDescriptor must not
			// be null.
			_dalDescriptor = bizDescriptor.DalDescriptor;

		}

		public IEnumerable<CompilationUnit> Generate()
		{
			var compilationUnit = new CompilationUnit();
			compilationUnit.FileName = _dalDescriptor.GetCompilationUnitName(SourceType.Dal, _fileSystemStructure);
			// Uses the biz namespace for ProjectType.Server, so the Dal classes share the server
			// biz class's namespace.
			compilationUnit.Namespace = _bizDescriptor.GetNamespace(ProjectType.Server);

			UsingCollection usings = null;
			if (_dalDescriptor.EmbeddedDalType == EmbeddedDalTypeEnum.LongOperation)
				usings = ApplicationOptions.Component.LongOperationDalSettings.DalUsings;
			
			else
				usings = ApplicationOptions.Component.DalSettings.DalUsings;

			foreach (UsingElement userUsing in usings)
				compilationUnit.Usings.Add(userUsing.Name);

			compilationUnit.Usings.Add(_bizDescriptor.EntityRoot.GetNamespace());

			var classInfo = new ClassInfo();
			classInfo.AccessModifier = ApplicationOptions.Component.DalSettings.AccessModifier;
			classInfo.BaseClass = _dalDescriptor.GetBaseClassAsString(_bizDescriptor);
			classInfo.IsPartial = ApplicationOptions.Component.DalSettings.IsPartial;
			classInfo.Name = _dalDescriptor.GetClassName();

			classInfo.AddProperty(BuildReadonlyProperty(_bizDescriptor.BizName.Quote()));

			// The main Dal class is added before any derived ones, so it comes first in the unit.
			compilationUnit.AddClass(classInfo);

			//if the biz is based on an intermediate class in the hierarchy, some extra code must be generated 
			//to have a separate Dal class for each derived entity
			if (_bizDescriptor.EntityRoot.HierarchyType == HierarchyType.Horizontal)
			{
				if (_bizDescriptor.EntityRoot.DerivedEntities.Any())
				{
					CreateDalForDerivedEntities(compilationUnit, _bizDescriptor.EntityRoot.DerivedEntities);
				}
			}

			return new[] { compilationUnit };
		}

		/// <summary>
		/// Depth first, each entity before its children, and every derived Dal reuses the main
		/// Dal's base class; a derived entity with class name Car, whose derived is SportsCar,
		/// yields CarDal then SportsCarDal.
		/// </summary>
		private void CreateDalForDerivedEntities(CompilationUnit cu, IEnumerable<EntityDescriptor> derivedEntitites)
		{
			foreach (var entityDescriptor in derivedEntitites)
			{
				var classInfo = new ClassInfo
				{
					AccessModifier = ApplicationOptions.Component.DalSettings.AccessModifier,
					BaseClass = _dalDescriptor.GetBaseClassAsString(_bizDescriptor),
					IsPartial = ApplicationOptions.Component.DalSettings.IsPartial,
					Name = string.Format("{0}Dal",entityDescriptor.TypeInfoDescriptor.GetClassName())
				};

				// A derived Dal returns its entity name, not the biz name.
				classInfo.AddProperty(BuildReadonlyProperty(entityDescriptor.EntityName.Quote()));

				cu.AddClass(classInfo);

				if (entityDescriptor.DerivedEntities.Any())
					CreateDalForDerivedEntities(cu, entityDescriptor.DerivedEntities);
			}


		}

		
		/// <summary>
		/// The argument must already be quoted, since it is inserted verbatim into the return
		/// statement.
		/// </summary>
		private static ReadonlyProperty BuildReadonlyProperty(string  bizName)
		{
			var result = new ReadonlyProperty
			{
				AccessModifier=AccessModifier.Protected,
				GetAccessModifier = AccessModifier.Protected,
				Name = "MetaDataBizName",
				Type = typeof(string).Name,
				IsOverride = true
			};

			result.ReturnStatements.Add(string.Format("return {0};", bizName));

			return result;
		}
	}
}
