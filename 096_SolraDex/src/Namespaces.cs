// Namespaces that files of the PD_TabelleModulo domain model import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace SolraDex.AlyCE.Utility { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Data.Contracts { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Core { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.DataContracts { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Metadata { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DataAccess { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DataAccess.Metadata { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DataAccess.Entity { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.CO_Extendibility.BizComponents { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.CO_Extendibility.Interfaces { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.CO_TabelleModulo.BizComponents { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.CO_TabelleModulo.Validations { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.CO_TabelleModulo.Security { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.CO_TabelleModulo.Aspect { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.PD_TabelleModulo.Resources { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.CI_TabelleModulo.BizComponents { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.CI_TabelleModulo.Services { internal static class NamespaceMarker { } }
