// Namespaces that files of the CG_TabelleModulo DTOs import and that hold no class of them.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace SolraDex.AlyCE.Services.Common.Utilities { internal static class NamespaceMarker { } }
