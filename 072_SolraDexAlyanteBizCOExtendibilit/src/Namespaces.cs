// Namespaces that files of the CO_Extendibility business layer import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace SolraDex.AlyCE.Configuration { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.MetaModel { internal static class NamespaceMarker { } }
namespace SolraDex.Common { internal static class NamespaceMarker { } }
namespace SolraDex.Common.BusinessModel { internal static class NamespaceMarker { } }
namespace SolraDex.Common.Exceptions { internal static class NamespaceMarker { } }
namespace SolraDex.Common.Log { internal static class NamespaceMarker { } }
namespace SolraDex.Data.MetaModel { internal static class NamespaceMarker { } }
