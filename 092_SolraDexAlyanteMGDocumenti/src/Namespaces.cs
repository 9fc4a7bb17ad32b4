// Namespaces that files of the MG_Documenti domain model import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace SolraDex.Alyante.MG_Documenti.Proxies { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.MG_Documenti.Properties { internal static class NamespaceMarker { } }
namespace SolraDex.Common.Exceptions { internal static class NamespaceMarker { } }
namespace SolraDex.Common.Collections.Generic { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Protocol.v2 { internal static class NamespaceMarker { } }
