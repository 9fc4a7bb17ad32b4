// Namespaces that files of the data layer import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace SolraDex.AlyCE.Dal.Annotations { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Dal.Generics { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Dal.Policies { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Dal.Extension { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Dal.ExtensionProperty { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Dal.Helpers { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Dal.Metadata { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Dal.Models { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Dal.Neo { internal static class NamespaceMarker { } }
