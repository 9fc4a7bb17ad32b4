using System.Runtime.CompilerServices;

// The business layer reads and writes the members that the document entities keep internal
// (the codes behind their external relations, the line comparer).
[assembly: InternalsVisibleTo("SolraDex.Alyante.Biz.MG_Documenti")]
