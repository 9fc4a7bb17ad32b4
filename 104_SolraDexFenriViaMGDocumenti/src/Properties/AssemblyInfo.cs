using System.Reflection;

// The web host (SolnoVio) loads the Nancy modules of the assemblies that carry this metadata.
[assembly: AssemblyMetadata("webapi:license", "SolraDex.FenriVia.MG_Documenti")]
