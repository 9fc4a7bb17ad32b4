// Namespaces that files of this part import and that hold no type used here. Declared so the
// imports resolve.
namespace OBRILOR.Classi { }
namespace OBRILOR.Utility { }
namespace SharedInterfaces { }
namespace SolraDex.Alyante.Common.AlyExpress { }
namespace SolraDex.AlyCE.CustomControls { }
namespace SolraDex.WebUtilities { }
