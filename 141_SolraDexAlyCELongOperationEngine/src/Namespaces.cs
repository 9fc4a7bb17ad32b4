// Namespaces that files of the tree import (this part, 076, 086, 158) and that hold no class of the
// engine. Each gets one internal marker class, because a namespace without a class does not exist
// for the assemblies that reference this one. They stay out of 140 and 128: there a namespace
// SolraDex.AlyCE.LongOperation would hide the type LongOperation from files that import it at the top.

namespace SolraDex.AlyCE.LongOperation { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.LongOperation.MetaData.ExtendedProperties { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.LongOperationEngine.Dal { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Messages { internal static class NamespaceMarker { } }
