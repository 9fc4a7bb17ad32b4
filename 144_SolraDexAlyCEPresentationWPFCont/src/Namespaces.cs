// Namespaces that files of this part import and that hold no type used here. Declared so the
// imports resolve.
namespace SolraDex.AlyCE.DomainModel.Specification { }
namespace SolraDex.AlyCE.Presentation.IATTibasMobile { }
namespace Microsoft.Practices.Prism.ViewModel { }
