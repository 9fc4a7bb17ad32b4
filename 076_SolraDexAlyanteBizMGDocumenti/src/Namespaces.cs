// Namespaces that files of the MG_Documenti business layer import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace SolraDex.AlyCE.LongOperation { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Interop.Events { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Interop.ClientServices { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Contracts { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.MG { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.CO { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.MG_TabelleModulo.TabelleModulo { internal static class NamespaceMarker { } }
