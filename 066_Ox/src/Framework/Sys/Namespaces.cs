// Namespaces that files of this part import and that hold no type of their own here (the
// types that lived in them are elsewhere in the part or not used). Declared so the imports
// resolve.
namespace Ox.Exceptions { }
namespace Ox.Framework.Base.Loggings { }
namespace Ox.Framework.Sys.Codification { }
namespace Ox.Framework.Sys.Exceptions { }
namespace Ox.Framework.Sys.Interfaces.Loggings { }
namespace Ox.Framework.Sys.Module.Configuration.Classes { }
namespace Ox.Framework.Sys.PRISATROCollection.PRISATRODictionary { }
namespace Ox.Framework.Sys.Resources { }
namespace Ox.Framework.Sys.Services { }
namespace Ox.Framework.Sys.SRAttribut { }
namespace Ox.Framework.Sys.SyncClasse { }
namespace Ox.Framework.Sys.TCModel { }
