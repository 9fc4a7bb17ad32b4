// Namespaces that files of this part import and that hold no class the files use.
namespace SolraDex.AlyCE.ProjectGenerator.Config.Xml { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Exceptions { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Dal.MetaData { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Bucket { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Descriptors { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Instructions { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.ProjectGenerator.Model.Build { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Editors { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.ProjectGenerator.Common { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Markers { internal static class NamespaceMarker { } }
