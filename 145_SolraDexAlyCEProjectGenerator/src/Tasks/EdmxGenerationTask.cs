/*
 * Generates an Entity Framework model file, its object context and factory classes, and optionally
 * its views, into a directory tree taken from the current generation context, then deletes that
 * tree. When source-control integration is on, a server workflow checks out the edmx file before
 * it is saved. With integration on, the generated files are listed and added as pending changes.
 * Cancellation is checked between stages. View-generation and model-validation failures are
 * recorded as messages and logged, not thrown.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Linq;
using System.Threading;
using SolraDex.AlyCE.EdmxGenerator;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Generators;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Extension.Metadata;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.Context;
using SolraDex.AlyCE.ProjectGenerator.ModelValidators;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.Services;
using SolraDex.AlyCE.ProjectGenerator.Utils;

namespace SolraDex.AlyCE.ProjectGenerator.Tasks {
	internal sealed class EdmxGenerationTask : ITask {

		#region ITask Members

		public void Execute(CancellationToken cancellationToken) {
			// The incrementer scope is disposed whether GenerateEdmx returns or throws.
			using (new ExecutionContextIncrementer(true, Model.ExecutionContext.BeforeContextGeneration)) {
				// A null configured name falls back to eNet.edmx.
				GenerateEdmx(ApplicationOptions.Edmx.EdmxSettings.EdmxName ?? "eNet.edmx", cancellationToken);
			}
		}

		#endregion

		/// <summary>
		/// viewFile is the configured view class name inside the edmx folder, and viewsClassFile is
		/// that path with an xml extension. A failed result is recorded and logged with its
		/// details, but the task carries on.
		/// </summary>
		private static void CreateEdmxViews(CodeGeneration.Generators.EdmxGenerator edmxGenerator, string edmxFile) {
			string viewFile = FileUtils.Combine(FileUtils.GetDirectoryName(edmxFile), ApplicationOptions.Edmx.ObjectContextSettings.ViewClassName);
			string viewsClassFile = FileUtils.SetExtension(viewFile, "xml");
			var result = edmxGenerator.GenerateViews(edmxFile, viewFile, viewsClassFile);

			if (result.HasError) {
				GenerationContext.Current.Result.AddMessage(new CodeGenerationError {
					Message = "Cannot generate Entity Framework Views"
				});
				GenerationContext.Current.OutputManager.Inform("Cannot generate Entity Framework Views", PriorityLevel.Error);
				GenerationContext.Current.OutputManager.Inform(result.ToString(), PriorityLevel.Error);
			}
		}

		private void GenerateEdmx(string edmxName, CancellationToken cancellationToken) {
			Check.NotNull(edmxName, null);

			var context = GenerationContext.Current;
			// GetReferencedAssemblies is an iterator, so its metadata lookups run only when
			// allAssemblyNames is enumerated, not here.
			var allAssemblyNames = GetReferencedAssemblies();
			VerifyBinOutputFoldersExists();

			IFileSystemStructure generationAppDirectory = PathResolver.GetAppDirectoryStructureForContext();
			// The paths are captured now because the file list for source control is built from
			// them near the end.
			var paths = generationAppDirectory.GetPaths().ToArray();
			if (!FileUtils.ExistDirectoryTree(generationAppDirectory))
				FileUtils.BuildDirectoryTree(generationAppDirectory);

			// first action that is useful to make cancellable
			cancellationToken.ThrowIfCancellationRequested();
			CodeGeneration.Generators.EdmxGenerator edmxGenerator = new CodeGeneration.Generators.EdmxGenerator(ApplicationOptions.Edmx.EdmxSettings.SchemaName);
			var edmxInfo = GetEdmxInfo();
			// The empty definition is filled by GenerateEdmx and then reused for the object
			// context and the saved file.
			EDMXFile definition = CodeGeneration.Generators.EdmxGenerator.GenerateEmptyEdmx(edmxInfo);

			using (new WatchTimer(GenerationContext.Current.OutputManager, "Start EDMX generation...", "EDMX generation completed in {0}...")) {
				edmxGenerator.GenerateEdmx(definition);
			}

			cancellationToken.ThrowIfCancellationRequested();
			// With ClassName "Entities", the factory becomes EntitiesFactory.cs, next to the edmx
			// file and its same-named .cs context class.
			string edmxFile = FileUtils.Combine(generationAppDirectory.GetLocationFor(SourceType.EDMX), edmxName);
			string edmxLocation = FileUtils.GetDirectoryName(edmxFile);
			string factoryFile = FileUtils.Combine(edmxLocation, FileUtils.SetExtension(ApplicationOptions.Edmx.ObjectContextSettings.ClassName + "Factory", "cs"));

			cancellationToken.ThrowIfCancellationRequested();
			edmxGenerator.GenerateObjectContext(definition, FileUtils.Combine(edmxLocation, FileUtils.SetExtension(edmxName, "cs")), ApplicationOptions.Edmx.ObjectContextSettings.Namespace);

			edmxGenerator.GenerateObjectContextFactory(factoryFile,
				ApplicationOptions.Edmx.ObjectContextSettings.Namespace, allAssemblyNames);
			// The checkout comes before SaveEdmx writes the file, and happens only for a server
			// workflow with integration enabled.
			if (!context.Options.SourceControlOptions.DisableTfsIntegration) {
				if (context.IsServerWorkflow) {
					TfsService.CheckOut(context.Workspaces.ApplicationWorkspace, new[] {edmxFile});
				}
			}

			edmxGenerator.SaveEdmx(definition, edmxFile);

			// start edmx views generation
			cancellationToken.ThrowIfCancellationRequested();

			if (context.Options.ContextGenerationOptions.ShouldGenerateViews)
			{
				using (new WatchTimer(context.OutputManager, "Start view generation...", "View generation completed in {0}..."))
				{
					CreateEdmxViews(edmxGenerator, edmxFile);

					var validator = new ModelValidator();

					IList<ValidationResult> result = new List<ValidationResult>();
					// Validate fills result through ref; each failure becomes a recorded error and
					// a logged message.
					if (!validator.Validate(ref result))
					{
						foreach (ValidationResult validationResult in result)
						{
							GenerationContext.Current.Result.AddMessage(new CodeGenerationError
							{
								Message = validationResult.ErrorMessage
							});
							GenerationContext.Current.OutputManager.Inform(validationResult.ErrorMessage, PriorityLevel.Error);
						}
					}
				}
			}
			// end views generation

			// The generated files are listed while the temporary tree still exists.
			var fileList = context.Options.SourceControlOptions.DisableTfsIntegration
				? null
				: paths.Distinct().SelectMany(p => FileUtils.GetFiles(p, false, "*.cs|*.csproj|*.sln|*.edmx|*.xml")).Distinct().ToArray();

			// A failed deletion only logs a warning, so the pending-add step still runs.
			try {
				FileUtils.DeleteDirectory(generationAppDirectory.BaseLocation);
			} catch (Exception ex) {
				context.OutputManager.Inform(
					string.Format("I can't delete temporary files at {0}. Error: {1}", generationAppDirectory.BaseLocation, ex.Message),
					PriorityLevel.Warning);
			}

			// fileList is null only when integration is disabled, which this same check excludes;
			// Wait blocks until the add completes.
			if (!context.Options.SourceControlOptions.DisableTfsIntegration) {
				// submit all generated files
				TfsService.AddPendingAsync(context.Workspaces.ApplicationWorkspace, fileList, false).Wait();
			}
		}

		/// <summary>
		/// The framework version is fixed at 4 and pluralization is always on; every other value
		/// comes from the edmx settings.
		/// </summary>
		private static EdmxInfo GetEdmxInfo() {
			EdmxInfo edmxInfo = new EdmxInfo();

			edmxInfo.ModelName = ApplicationOptions.Edmx.EdmxSettings.ModelName;
			edmxInfo.DbProvider = ApplicationOptions.Edmx.EdmxSettings.DbProvider;
			edmxInfo.ProviderManifest = ApplicationOptions.Edmx.EdmxSettings.ProviderManifestToken;
			edmxInfo.Version = EntityFrameworkVersion.Version4;
			edmxInfo.Options.LazyLoadingEnabled = ApplicationOptions.Edmx.EdmxSettings.LazyLoadingEnabled;
			edmxInfo.Options.EnablePluralization = true;
			edmxInfo.Options.ValidateOnBuild = ApplicationOptions.Edmx.EdmxSettings.ValidateOnBuild;
			edmxInfo.Options.MetadataArtifactProcessing = ApplicationOptions.Edmx.EdmxSettings.MetadataArtifactProcessing;
			edmxInfo.Options.CodeGenerationStrategy = ApplicationOptions.Edmx.EdmxSettings.CodeGenerationStrategy;
			return edmxInfo;
		}

		private static void VerifyBinOutputFoldersExists() {
			// The target directory is created only when it does not already exist.
			if (!FileUtils.ExistLocation(ApplicationOptions.GetPath(ApplicationOptions.Edmx.ProjectSetting.TargetDirectory))) {
				FileUtils.CreateDir(ApplicationOptions.GetPath(ApplicationOptions.Edmx.ProjectSetting.TargetDirectory));
			}
		}

		private IEnumerable<string> GetReferencedAssemblies() {
			var allComponents = MetaDataService.GetAllValidComponentList();
			// The parallel query is not ordered, so the names may be yielded in a different order
			// from the component list.
			foreach (string component in allComponents.AsParallel()) {
				// Only the first biz of each component is used; a component with an empty list
				// makes First throw.
				IBizDescriptor bizDescriptor = MetaDataService.GetBizFromName(MetaDataService.GetBizListFromComponent(component).First());
				yield return bizDescriptor.GetAssemblyName(ProjectType.Server);
			}
		}
	}
}
