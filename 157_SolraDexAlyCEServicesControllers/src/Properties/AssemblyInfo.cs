using System.Reflection;

// The host (SolnoVio) loads the Nancy modules of the assemblies that carry this metadata: the
// framework's own controllers (lookup, job, notify, thesaurus, resource metadata, admin).
[assembly: AssemblyMetadata("webapi:license", "SolraDex.AlyCE.Services.Controllers")]
