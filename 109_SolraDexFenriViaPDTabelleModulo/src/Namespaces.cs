// Namespaces that files of the PD_TabelleModulo web module import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace SolraDex.AlyCE.Services.Common.EntityLoaders { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Common.Metadata { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Controllers.Annotations { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Managers.Loaders { internal static class NamespaceMarker { } }
