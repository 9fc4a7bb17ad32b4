using System.Reflection;
using System.Runtime.CompilerServices;

// The bootstrappers load the Nancy modules of assemblies that carry this metadata; the host's own
// modules (auth, home, WFO) live here, and WebApiBootstrapper filters this assembly's HomeModule and
// TestWfoModule by type, so they are expected to pass it.
[assembly: AssemblyMetadata("webapi:license", "SolnoVio.Core")]

// SolnoVio.exe starts the host with WebApp.Start<Startup>.
[assembly: InternalsVisibleTo("SolnoVio")]
