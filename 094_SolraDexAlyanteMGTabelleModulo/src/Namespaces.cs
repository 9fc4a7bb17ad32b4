// Namespaces that files of the MG_TabelleModulo domain model import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist.

namespace Microsoft.Practices.Unity { internal static class NamespaceMarker { } }
namespace DataAnnotationsValidator { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.CommandModel { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Common { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Common { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Messages { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.Providers { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.Services.ServiceModel { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.CG_TabelleModulo { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.CG_TabelleModulo.Contracts { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.CG_TabelleModulo.Entities.Database { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.CO_Extendibility.Domains { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.CO_Extendibility.Entities { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.CO_TabelleModulo.Contracts { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.CO_TabelleModulo.Entities.Database { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.MG_TabelleModulo.Contracts { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.MG_TabelleModulo.Contracts.DomainModel { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.MG_TabelleModulo.Contracts.Projections { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.MG_TabelleModulo.Extensions { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.MG_TabelleModulo.Localization { internal static class NamespaceMarker { } }
namespace SolraDex.Alyante.MG_TabelleModulo.Resources { internal static class NamespaceMarker { } }
