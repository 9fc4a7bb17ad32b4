using System.Runtime.CompilerServices;

// The engine (141) opens its repositories through the internal factory and interface.
[assembly: InternalsVisibleTo("SolraDexAlyCELongOperationEngine.Engine")]
