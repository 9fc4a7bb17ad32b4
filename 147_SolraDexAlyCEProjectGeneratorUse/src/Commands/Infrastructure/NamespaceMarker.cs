// Namespaces that files of this part import and that hold no class the files use.
namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Commands.Infrastructure { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Helpers { internal static class NamespaceMarker { } }
