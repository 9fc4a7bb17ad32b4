// Namespaces of the domain model that files of the tree import and that hold no class of it.
// Each gets one internal marker class, because a namespace without a class does not exist for
// the assemblies that reference this one.

namespace SolraDex.AlyCE.DomainModel.ComponentModel.ValidationState { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.DeserializationLevels { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.ADO { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Acl.Contracts { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Annotations { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Attributes { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.AuthorizationsMng { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.BusinessObjects { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.ChangeTrackInfo { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.ChangeTracker { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.ChangeTracking { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Crm { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Crypting { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.DataAccess.Manager { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Documents { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.DynamicDictionary { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.DynamicEntities { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.EntityDescendence { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Exceptions { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Extensions { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Extensions.Serialization { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Filtering { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Lists { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Localization { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Logistica { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Mapping { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Metadata { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Migration { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Modeling { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Queries { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Query { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Querying { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Reporting { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Resources { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Security { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.ServiceModel.Queries { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Services { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Sf { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Validation { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.ValidationRules { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.ValueTypes { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Versioning { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Views { internal static class NamespaceMarker { } }
namespace SolraDex.AlyCE.DomainModel.Wf { internal static class NamespaceMarker { } }
