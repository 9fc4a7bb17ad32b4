// Namespaces that files of the business base import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace SolraDex.AlyCE.Core { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Core.Collections.Generic { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Biz.Configuration { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Biz.Context { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Biz.Data { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Biz.Descriptor { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Biz.Extensions { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Biz.Manager { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Biz.Models { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Biz.Query { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Biz.Resources { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Biz.Security { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Biz.Util { internal static class NamespaceMarker { } }
