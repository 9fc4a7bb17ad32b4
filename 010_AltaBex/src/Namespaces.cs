// Namespaces that files of this part import and that hold no type used here (the WPFSpark control
// library of the installer's window, and the dispatcher's namespace). Declared so the imports resolve.
namespace WPFSpark { }
namespace AltaBex.Dispatcher { }
