// Namespaces that files of the CO_TabelleModulo business layer import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace SolraDex.Common.ConfigurationProviders { internal static class NamespaceMarker { } }
namespace SolraDex.Data.Linq { internal static class NamespaceMarker { } }
namespace SolraDex.Linq { internal static class NamespaceMarker { } }
