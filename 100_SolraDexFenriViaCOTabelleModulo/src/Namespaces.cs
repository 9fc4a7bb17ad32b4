// Namespaces that files of the CO_TabelleModulo web module import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace WebApi.Shared.Permitting { internal static class NamespaceMarker { } }
namespace Nancy.Swagger.Annotations { internal static class NamespaceMarker { } }
namespace Nancy.Swagger.Attributes { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Common.Values { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Common.ValueSources { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Common.ContextData { internal static class NamespaceMarker { } }
namespace SolraDex.FenriVia.CO_Extendibility.ValueSources { internal static class NamespaceMarker { } }
