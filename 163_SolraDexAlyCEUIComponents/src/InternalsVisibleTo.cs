using System.Runtime.CompilerServices;

// The tests drive the components' internal view models as their components do.
[assembly: InternalsVisibleTo("UI.Tests")]
