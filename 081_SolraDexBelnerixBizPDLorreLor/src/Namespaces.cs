// Namespaces that files of the PD_LorreLor business layer import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace SolraDex.AlyCE.Metadata { internal static class NamespaceMarker { } }
