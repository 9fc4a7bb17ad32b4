// Namespaces that files of the CO_TabelleModulo domain model import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace SolraDex.AlyCE.Metadata.Entity { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Biz.MetaData { internal static class NamespaceMarker { } }
