// Namespaces that files of this part import and that hold no type used here. Declared so the
// imports resolve.
namespace FenriVia.Configurator.Controls { }
namespace FenriVia.Configurator.Views.Authorizations { }
