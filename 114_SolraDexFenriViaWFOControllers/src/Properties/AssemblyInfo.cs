using System.Reflection;

// The web host (SolnoVio) loads the Nancy modules of the assemblies that carry this metadata; its WFO
// bootstrapper keeps those whose names hold "wfo".
[assembly: AssemblyMetadata("webapi:license", "SolraDex.FenriVia.WFO.Controllers")]
