// Namespaces that files of the UI engine import and that hold no class of the tree.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace SolraDex.Alyce.Shared.Contracts.DTOClasses { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Management { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Query.Exceptions { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Query.Services { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Attributes { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Auth { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Bands { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.ComplexControl { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Components.Controls.EditorBox { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data.Filtering { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Components.IO { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Components.Parameters { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Controllers.Tiles { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Descriptors.Application { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Enums { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Events { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Extensions { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Mementos { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Notifications { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Resources { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.ViewModels.Forms.Edit { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Shared.Protocol { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Shared.Tracing { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Components.Collections { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.ViewInfo { internal static class NamespaceMarker { } }
