// Namespaces that files of the MG_Documenti web module import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace SolraDex.AlyCE.Services.Common.Logging { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Common.QueryManager { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Common.OperationContext { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Metadata { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Extensibility { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Exceptions { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Managers.Extensions { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Query.Models { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Query.Table { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Query.NamingConvention { internal static class NamespaceMarker { } }
namespace SolraDex.FenriVia.CO_Extendibility.Managers { internal static class NamespaceMarker { } }
namespace SolraDex.FenriVia.CO_Extendibility.DTO.Custom { internal static class NamespaceMarker { } }
