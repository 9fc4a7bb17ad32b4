/*
 * Builds one compilation unit holding the server-side partial interface for a biz descriptor,
 * placed in the entity root's namespace rather than the biz namespace. Usings come from
 * BizSettings, plus the long-operation engine namespace when the biz is a long operation. No
 * marker is consulted, so every call yields a fresh unit.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Extension.Metadata;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Code
{
	public sealed class BizInterfaceCompilationUnitGenerator : ICompilationUnitGenerator
	{
		private readonly IBizDescriptor _bizDescriptor;
		private readonly IFileSystemStructure _fileSystemStructure;

		internal BizInterfaceCompilationUnitGenerator(IBizDescriptor bizDescriptor, IFileSystemStructure fileSystemStructure)
		{
			_bizDescriptor = bizDescriptor;
			_fileSystemStructure = fileSystemStructure;
		}

		public IEnumerable<CompilationUnit> Generate()
		{
			var compilationUnit = new CompilationUnit();
			compilationUnit.FileName = _bizDescriptor.GetInterfaceCompilationUnitName(ProjectType.Server, _fileSystemStructure);
			compilationUnit.Namespace = _bizDescriptor.EntityRoot.GetNamespace();

			var usings = ApplicationOptions.Component.BizSettings.ServerUsings;
			foreach (UsingElement userUsing in usings)
				compilationUnit.Usings.Add(userUsing.Name);

			if (_bizDescriptor.EmbeddedBizType == EmbeddedBizTypeEnum.LongOperation)
				compilationUnit.Usings.Add("SolraDex.AlyCE.LongOperationEngine");
				
			var info = new ClassInfo();
			info.IsPartial = true;
			info.IsInterface = true;
			// Name and base interface are always resolved for ProjectType.Server.
			info.Name = _bizDescriptor.GetInterfaceName(ProjectType.Server);
			info.BaseClass = _bizDescriptor.GetBaseInterfaceAsString(ProjectType.Server);
			compilationUnit.AddClass(info);
			return new[] { compilationUnit };
		}
	}
}
