// The tests read the repositories' ResponseException (internal) and status code.
[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Configurator.Tests")]
