using System.Runtime.CompilerServices;

// The data layer walks the entities' child collections and clears their original values.
[assembly: InternalsVisibleTo("SolraDexAlyCEDal")]
