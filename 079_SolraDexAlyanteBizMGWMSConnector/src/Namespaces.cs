// Namespaces that files of the MG_WMSConnector business layer import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace SolraDex.AlyCE.Data { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Common.Interfaces { internal static class NamespaceMarker { } }
