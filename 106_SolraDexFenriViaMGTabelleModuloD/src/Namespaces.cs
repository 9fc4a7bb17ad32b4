// Namespaces that files of the MG_TabelleModulo DTOs import and that hold no class of them.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace SolraDex.FenriVia.Common.Extensions { internal static class NamespaceMarker { } }
