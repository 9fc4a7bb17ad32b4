using System.Runtime.CompilerServices;

// 162's file dialogs wrap the files they return in this part's FileAdapter.
[assembly: InternalsVisibleTo("SolraDexAlyCEUICommonIO")]
