// Namespaces that files of the metadata data layer import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace SolraDex.AlyCE.MetaData.Auth { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.MetaData.ExtendedMetaData.Manager { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.MetaData.ExtendedMetaData.Manager.ExtendedProperties { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.MetaData.Managers.Filtering { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Server.Dal { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Server.MetaData.Base.Descriptors { internal static class NamespaceMarker { } }
