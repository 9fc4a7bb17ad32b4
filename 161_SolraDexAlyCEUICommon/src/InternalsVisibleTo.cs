using System.Runtime.CompilerServices;

// The UI components (163) extend the engine's internal forms and override its protected internal
// members.
[assembly: InternalsVisibleTo("SolraDex.AlyCE.UI.Components")]

// The UI configuration (164) sets the form's toolbar and description info and finds controls
// through the form's host.
[assembly: InternalsVisibleTo("SolraDexAlyCEUIMetadata")]

// The tests read what the start message hands the program (its options and operation id).
[assembly: InternalsVisibleTo("UI.Tests")]
