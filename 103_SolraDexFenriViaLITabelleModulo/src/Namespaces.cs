// Namespaces that files of the LI_TabelleModulo web module import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace SolraDex.Common.Logging { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.TabelleGenerali { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.TabelleGenerali.Shared.Logging { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Shared.Conventions { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Result { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Common.RouteMetadata { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Common.Controllers { internal static class NamespaceMarker { } }
