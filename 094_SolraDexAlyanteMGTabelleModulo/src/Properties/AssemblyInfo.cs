using System.Runtime.CompilerServices;

// The business layer sets the generated foreign-key columns, which the entities keep internal.
[assembly: InternalsVisibleTo("SolraDex.Alyante.Biz.MG_TabelleModulo")]
