/*
 * Builds a single compilation unit for a controller: the file {ControllerName}.cs in the
 * controller source location, the descriptor's namespace, usings from ControllerSettings, and a
 * class produced by BuildControllerClass. BuildControllerClass is static, so it can be called
 * without a generator instance.
 */
using System;
using System.Collections.Generic;
using System.IO;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.MetaData.Descriptors.Services;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Extension.Metadata;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;
using SolraDex.AlyCE.ProjectGenerator.Extension;

namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Code
{
	public sealed class ControllerCompilationUnitGenerator:ICompilationUnitGenerator
	{
		private readonly IControllerDescriptor _controllerDescriptor;
		private readonly IFileSystemStructure _fileSystemStructure;

		public ControllerCompilationUnitGenerator(IControllerDescriptor controllerDescriptor, IFileSystemStructure fileSystemStructure)
		{
			// Null checks here make a bad argument fail at construction rather than later in
			// Generate.
			if (controllerDescriptor == null)
				throw new ArgumentNullException("controllerDescriptor");

			if (fileSystemStructure == null)
				throw new ArgumentNullException("fileSystemStructure");

			_controllerDescriptor = controllerDescriptor;
			_fileSystemStructure = fileSystemStructure;
		}

		public IEnumerable<CompilationUnit> Generate()
		{
			var compilationUnit = new CompilationUnit();
			var controllerName = _controllerDescriptor.ControllerName;
			// A controller named "OrdersController" gives the controller location combined with
			// "OrdersController.cs".
			compilationUnit.FileName =  Path.Combine(_fileSystemStructure.GetLocationFor(SourceType.Controller),		string.Format("{0}.{1}", controllerName, "cs"));

			compilationUnit.Namespace = _controllerDescriptor.GetNamespace();
			foreach (UsingElement userUsing in ApplicationOptions.Component.ControllerSettings.ControllerUsings)
				compilationUnit.Usings.Add(userUsing.Name);
			
			var classInfo = BuildControllerClass(_controllerDescriptor);
			compilationUnit.AddClass(classInfo);

			return new[] { compilationUnit };
		}

		
		internal static ClassInfo BuildControllerClass(IControllerDescriptor controllerDescriptor)
		{
			if (controllerDescriptor == null)
				throw new ArgumentNullException("controllerDescriptor");

			var classInfo = new ClassInfo();
			classInfo.IsStatic = false;
			classInfo.AccessModifier = AccessModifier.Public;
			classInfo.IsPartial = true;
			classInfo.IsCustom = false;
			classInfo.Name = controllerDescriptor.ControllerName;
			classInfo.BaseClass = controllerDescriptor.GetBaseClassAsString();

			// Public parameterless constructor that calls the base constructor and then
			// PartialConstructor.
			var ctor = new ConstructorInfo
			{
				AccessModifier = AccessModifier.Public,
				IsBaseConstructorCalled = true
			};
			ctor.CtorInstructions.Add("PartialConstructor();");
			classInfo.AddCtorInfo<ConstructorInfo>(ctor);

			//Add internal Ctor
			var internalCtor = new ConstructorInfo
			{
				AccessModifier =  AccessModifier.Internal,
				IsBaseConstructorCalled = true
			};
			// typeof(bool).FullName emits the type as System.Boolean; the same Parameter object is
			// forwarded to the base constructor so the names match.
			var parameter = new Parameter() { Name = "disableRoutingConfiguration", Type = typeof(bool).FullName };
			internalCtor.Parameters.Add(parameter);
			internalCtor.PassToBaseConstructor.Add(parameter);
			internalCtor.CtorInstructions.Add("PartialConstructor();");
			classInfo.AddCtorInfo(internalCtor);
			

			// Both constructors call this hook; as a C# partial method without an implementation,
			// the calls are removed at compile time.
			classInfo.AddMethodInfo(new PartialMethodInfo { Name = "PartialConstructor" });

			return classInfo;
		}
	}
}
