// Namespaces that files of the MG_TabelleModulo web module import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace SolraDex.AlyCE.Query.Parameters { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Query.Operator { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Controllers.Extendibility { internal static class NamespaceMarker { } }
