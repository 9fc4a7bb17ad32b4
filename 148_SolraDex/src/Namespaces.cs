// Namespaces of the protocol that files of the tree import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist for
// the assemblies that reference this one.

namespace SolraDex.AlyCE.Protocol.Attributes { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Protocol.Commands { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Protocol.Common { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Protocol.Context { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Protocol.DataAnnotations { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Protocol.Extensions { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Protocol.Metadata { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Protocol.Metadata.Commands { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Protocol.Metadata.Descriptors { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Protocol.Operation { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Protocol.Services { internal static class NamespaceMarker { } }
