// Namespaces that files of the tree import and that hold no class of the metadata API.
// Each gets one internal marker class, because a namespace without a class does not exist for
// the assemblies that reference this one.

namespace SolraDex.AlyCE.IPersist { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.MetaData.Caching { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.MetaData.Dal.MetaData { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.MetaData.Resources { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.RepositoryModel { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.RepositoryModel.Services { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.MetaData.Aspects { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.MetaData.Attributes { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.MetaData.Configuration { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.MetaData.DataModel { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.MetaData.Descriptors.ClientModels { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.MetaData.Descriptors.ClientModels.UI { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.MetaData.Descriptors.Filters { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.MetaData.Enums { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.MetaData.Factories.Tools { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.MetaData.Metadata { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.MetaData.Querying { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.MetaData.StaticMetaObjects { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.MetaData.SupportInfo { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.MetaData.TPH { internal static class NamespaceMarker { } }
