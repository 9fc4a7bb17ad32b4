/*
 * Builds the server-side or Web API source model for one biz descriptor as a single compilation
 * unit, guarded by a marker so that a descriptor already marked yields nothing. Generate picks its
 * usings from application options depending on whether the biz is a long operation. It then builds
 * the main class with an overriding MetaDataBizName property and a constructor shaped by the
 * project type, and appends one class per derived entity when the entity root uses a horizontal
 * hierarchy. The marker is set only after the unit is fully built.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Generators;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Extension;
using SolraDex.AlyCE.ProjectGenerator.Extension.Metadata;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Code
{
	public sealed class BizCompilationUnitGenerator:ICompilationUnitGenerator
	{
		/// <summary>
		/// Records which descriptors have already produced output; Generate checks it first and
		/// sets it last.
		/// </summary>
		private readonly IMarker<IBizDescriptor> _marker;
		private readonly IBizDescriptor _bizDescriptor;
		/// <summary>
		/// Drives naming, namespace and base class; only WebApi and Server add a constructor, and
		/// any other value leaves the class without an explicit one.
		/// </summary>
		private readonly ProjectType _bizType;
		private readonly IFileSystemStructure _fileSystemStructure;

		internal BizCompilationUnitGenerator(IMarker<IBizDescriptor> marker, IBizDescriptor bizDescriptor, ProjectType bizType,IFileSystemStructure fileSystemStructure)
		{
			_marker = marker;
			_bizDescriptor = bizDescriptor;
			_bizType = bizType;
			_fileSystemStructure = fileSystemStructure;
		}
		
		public IEnumerable<CompilationUnit> Generate()
		{
			// Returns an empty sequence rather than null, so a second call for the same descriptor
			// and marker produces no duplicate file.
			if (_marker.IsMarked(_bizDescriptor))
				return Enumerable.Empty<CompilationUnit>();

			var compilationUnit = new CompilationUnit();

			compilationUnit.FileName = _bizDescriptor.GetCompilationUnitName(_bizType, _fileSystemStructure);
			compilationUnit.Namespace = _bizDescriptor.GetNamespace(_bizType);

			UsingCollection usings = null;
			// A long-operation biz pulls its usings from a separate settings section; every other
			// embedded type falls back to the ordinary biz settings.
			if (_bizDescriptor.EmbeddedBizType == EmbeddedBizTypeEnum.LongOperation)
				usings = ApplicationOptions.Component.LongOperationBizSettings.ServerUsings;
				
			else
				usings = ApplicationOptions.Component.BizSettings.ServerUsings;

			foreach (UsingElement userUsing in usings)
				compilationUnit.Usings.Add(userUsing.Name);

			// The entity root's namespace is added so the generated class can refer to entity
			// types without qualification.
			compilationUnit.Usings.Add(_bizDescriptor.EntityRoot.GetNamespace());

			ClassInfo classInfo = new ClassInfo();
			// Access modifier and partial flag always come from BizSettings, even for a
			// long-operation biz whose usings came from LongOperationBizSettings.
			classInfo.AccessModifier = ApplicationOptions.Component.BizSettings.AccessModifier;
			classInfo.BaseClass = _bizDescriptor.GetBaseClassAsString(_bizType);
			
			classInfo.IsPartial = ApplicationOptions.Component.BizSettings.IsPartial;
			classInfo.Name = _bizDescriptor.GetClassName(_bizType);
			// The quoted biz name becomes the literal returned by the overriding MetaDataBizName
			// property.
			classInfo.AddProperty(BuildReadonlyProperty(_bizDescriptor.BizName.Quote()));

			// A WebApi class gets a public constructor taking an IBizDescriptor named
			// _controllerDescriptor and forwarding it to the base constructor.
			if (_bizType == ProjectType.WebApi)
			{
				var constructor = new ConstructorInfo
				{
					AccessModifier = AccessModifier.Public,
					Parameters =
					{
						new Parameter
						{
							Type = typeof(IBizDescriptor).Name,
							Name = "_controllerDescriptor"
						}
					},
					IsBaseConstructorCalled = true
				};
				// Reuses the declared Parameter object, so the argument passed to base matches the
				// parameter name.
				constructor.PassToBaseConstructor.Add(constructor.Parameters.First());
				classInfo.AddCtorInfo<ConstructorInfo>(constructor);
			}
			else if(_bizType == ProjectType.Server)
			{
				// A Server class gets a parameterless constructor marked Obsolete with error set
				// to true, so direct construction fails to compile and callers are sent to
				// BizFactory; its body calls PartialConstructor, declared below as a partial
				// method.
				var constructor = new ConstructorInfo
				{
					AccessModifier = AccessModifier.Public
				};
					
				constructor.Attributes.Add("Obsolete(\"Per creare una nuova istanza di biz, utilizza la factory BizFactory.\", true)");
				constructor.IsBaseConstructorCalled = true;
				constructor.CtorInstructions.Add("PartialConstructor();");
				classInfo.AddCtorInfo<ConstructorInfo>(constructor);

				classInfo.AddMethodInfo(new PartialMethodInfo
				{
					Name = "PartialConstructor"
				});
			}

			
			//if the biz is based on an intermediate class in the hierarchy, some extra code must be generated 
			//to have two separated method to obtain the activation info
			//one for the base class in the hierarchy (a, b or c in schema.jpg.vsdx file) and the other one for 
			//the specific entity class (d, e or l in schema.jpg.vsdx file)

			if (_bizDescriptor.EntityRoot.HierarchyType == HierarchyType.Horizontal)
			{
				// Only a horizontal hierarchy with at least one derived entity produces extra
				// classes, and only then are the IActivationInfo and IAutoGeneratedBiz namespaces
				// added.
				if (_bizDescriptor.EntityRoot.DerivedEntities.Any())
				{
					compilationUnit.Usings.Add(typeof (IActivationInfo).Namespace);
					compilationUnit.Usings.Add(typeof (IAutoGeneratedBiz).Namespace);


					CreateBizForDerivedEntities(compilationUnit, _bizDescriptor.EntityRoot.DerivedEntities);
				}
			}
			else if (_bizDescriptor.EntityRoot.HierarchyType == HierarchyType.Vertical)
				classInfo.IsStatic = false;
			
			// Nested static partial class exposing BizName as a public const string, readable
			// without an instance of the biz.
			var informations = new ClassInfo();
			informations.IsStatic = true;
			informations.AccessModifier = AccessModifier.Public;
			informations.IsPartial = true;
			informations.Name = "Informations";

			informations.AddField(new FieldAssignmentInfo
			{
				AccessModifier =AccessModifier.Public,
				IsConst = true,
				Name = "BizName",
				Value = _bizDescriptor.BizName.Quote(),
				Type = typeof(string).Name
			});

			classInfo.AddNestedClass(informations);
			compilationUnit.AddClass(classInfo);

			// Marking after the unit is complete means a generator that throws midway leaves the
			// descriptor unmarked.
			_marker.Mark(_bizDescriptor);

			return new[] {compilationUnit};
		}


		/// <summary>
		/// Walks the derived-entity tree depth first, adding one Biz{EntityName} class per entity
		/// to the same unit, each before its own children; a root with derived A, whose derived is
		/// B, yields BizA then BizB.
		/// </summary>
		private void CreateBizForDerivedEntities(CompilationUnit cu, IEnumerable<EntityDescriptor> derivedEntityDescriptors)
		{
			foreach (var derivedEntityDescriptor in derivedEntityDescriptors)
			{
				// The base class is computed per entity from the project type and the root's
				// entity key name.
				var classInfo = new ClassInfo
				{
					BaseClass = derivedEntityDescriptor.GetDerivedEntityBaseClassName(_bizType, _bizDescriptor.EntityRoot.GetEntityKeyName(false)),
					AccessModifier = ApplicationOptions.Component.BizSettings.AccessModifier,
					IsPartial = ApplicationOptions.Component.BizSettings.IsPartial,
					Name = string.Format("Biz{0}", derivedEntityDescriptor.EntityName),
				};

				// Each derived class overrides MetaDataBizName with its own entity name rather
				// than the biz name.
				classInfo.AddProperty(BuildReadonlyProperty(derivedEntityDescriptor.EntityName.Quote()));


				if (_bizType == ProjectType.WebApi)
				{
					var ctor = new ConstructorInfo
					{
						AccessModifier = AccessModifier.Public,
						Parameters =
						{
							new Parameter
							{
								Type = typeof(IBizDescriptor).Name,
								Name = "_controllerDescriptor"
							}
						},
						IsBaseConstructorCalled = true
					};
					ctor.PassToBaseConstructor.Add(ctor.Parameters.First());
					classInfo.AddCtorInfo<ConstructorInfo>(ctor);
				}
				else
				{
					// Non-WebApi types get a DalActivation property naming {ClassName}Dal, the
					// same name DalCompilationUnitGenerator gives the derived Dal classes.
					classInfo.AddProperty(CreateDerivedDalActivationInfo(string.Format("{0}Dal",derivedEntityDescriptor.TypeInfoDescriptor.GetClassName())));
				}

				cu.AddClass(classInfo);

				if (derivedEntityDescriptor.DerivedEntities.Any())
				{
					CreateBizForDerivedEntities(cu,derivedEntityDescriptor.DerivedEntities);
				}
			}
		}


		/// <summary>
		/// Emits a getter that takes typeof(dalName) and returns an ActivationInfo filled with that
		/// type's assembly full name, full name and namespace; dalName "CarDal" yields "Type
		/// dalType = typeof(CarDal);" followed by the initializer.
		/// </summary>
		private static ReadonlyProperty CreateDerivedDalActivationInfo(string dalName)
		{
			var result = new ReadonlyProperty
			{
				Name = "DalActivation",
				Type = typeof(IActivationInfo).Name
			};

			result.ReturnStatements.Add(string.Format("Type dalType = typeof({0});", dalName));

			// Statements are emitted one line each; the trailing comma after Namespace is valid in
			// a C# object initializer.
			result.ReturnStatements.Add(string.Format("return new {0}", typeof(ActivationInfo).Name));
			result.ReturnStatements.Add("{");
			result.ReturnStatements.Add("\tAssemblyName = dalType.Assembly.FullName,");
			result.ReturnStatements.Add("\tFullClassName = dalType.FullName,");
			result.ReturnStatements.Add("\tNamespace = dalType.Namespace,");
			result.ReturnStatements.Add("};");

			return result;
		}


		/// <summary>
		/// The argument must already be quoted, since it is inserted verbatim into the return
		/// statement.
		/// </summary>
		private static ReadonlyProperty BuildReadonlyProperty(string bizName)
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
