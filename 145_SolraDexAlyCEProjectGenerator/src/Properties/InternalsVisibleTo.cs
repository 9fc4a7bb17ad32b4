using System.Runtime.CompilerServices;

// The tool's window (147) uses the generator's context, metadata and file helpers.
[assembly: InternalsVisibleTo("AlyCEGenerator")]
