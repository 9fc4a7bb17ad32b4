// Namespaces that files of the MG_TabelleModulo business layer import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace SolraDex.AlyCE.DataAccess { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Workflow { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Interop.Generic { internal static class NamespaceMarker { } }
namespace System.Functional { internal static class NamespaceMarker { } }
