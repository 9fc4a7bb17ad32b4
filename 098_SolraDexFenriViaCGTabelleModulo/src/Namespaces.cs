// Namespaces that files of the CG_TabelleModulo web module import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace SolraDex.AlyCE.Services.Routing { internal static class NamespaceMarker { } }
