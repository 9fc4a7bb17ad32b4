// Namespaces that files of the UI components import and that hold no class of the tree (nor of the
// DevExpress WPF suite, of which nothing is used here). Each gets one internal marker class, because a
// namespace without a class does not exist.

namespace DevExpress.Mvvm.UI { internal static class NamespaceMarker { } }
namespace DevExpress.Xpf.Grid { internal static class NamespaceMarker { } }
namespace DevExpress.Xpf.LayoutControl { internal static class NamespaceMarker { } }
namespace MultiTextComponent { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Instrumentation { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Query.Common { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Query.Dal.DataItem { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Query.DataItem { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Query.Descriptors { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.SampleTierData { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Common { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Annotations { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Binders.Configs.BaseDecorators { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Binders.Extensions { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Client.Logistica { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Commands { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Components.Container { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Extensions { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.SolraDex.AlyCE.UI.Common.Components.Controls.Grid { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Components.Dialogs { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Components.Document { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Components.Managers { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Components.Shared { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Components.Volatile.ExtendedAttributes { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Containers { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Converters { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Core { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Descriptors.Attributes { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Descriptors.Base.Interfaces { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Descriptors.Common { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Descriptors.Enums { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Diagnostics { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Drawing { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Editors.Configs { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Editors.Configs.PreProcessors { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Events.Params { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Factories { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Features { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.GridRowsDecorators { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Grids { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Grids.Loaders { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Groups { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.IO.DataSources { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.IO.Readers { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.ImageProviders { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Loaders { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Metadata { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Models.DataSources { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Models.Editor { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Providers { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Runtime { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Security { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Serialization { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Serialization.Converters { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Services.Bliss { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Styles { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Tracing { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.UICommandsHandlers.TMSButton { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Common.Viewmodels { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Compiled.Dialogs { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Compiled.Extensions { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Compiled.Grids.Loaders { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Compiled.Utils.Parsers { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Components.GridConfigs { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Components.GridConfigs.DetailsGrid { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Components.Manager { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Components.Shared.Contracts { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Components.Utility { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Services { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Shared.Components.Controls { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Shared.EasyLive { internal static class NamespaceMarker { } }
namespace SolraDex.Common.Eventing { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.UI.Compiled { internal static class CommonCustomPublicationEntities { } }

// Types that the using aliases of TMSEditPath name and that nothing uses.
namespace SolraDex.AlyCE.UI.Common.Components.Validations.Attributes
{
    internal sealed class StringLengthAttribute : System.Attribute { }
    internal sealed class RequiredExpressionAttribute : System.Attribute { }
}
