// Namespaces that files of the PD_LorreLor web module import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace SolraDex.AlyCE.Services.Controllers.ReferenceResolver { internal static class NamespaceMarker { } }
