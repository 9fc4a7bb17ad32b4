using System.Runtime.CompilerServices;

// The biz of this module reads the entities' internal foreign-key properties.
[assembly: InternalsVisibleTo("SolraDex.Alyante.Biz.FW_TabelleModulo")]
