using System.Runtime.CompilerServices;

// SessionPluginsAppConfigInfo (part 134) adds the session plug-ins through the internal
// SessionProviderManager.AddAppConfigInfo; FrameworkServices (part 178) hands out the internal
// SessionDataProvider.
[assembly: InternalsVisibleTo("SolraDex.AlyCE.Extension.MetaData")]
[assembly: InternalsVisibleTo("SolraDexAlyCEServices")]
