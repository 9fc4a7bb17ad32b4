// Namespaces that files of the FW_TabelleModulo domain model import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace SolraDex.AlyCE.LongOperation { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.CommonServices { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.BusinessMessages { internal static class NamespaceMarker { } }
