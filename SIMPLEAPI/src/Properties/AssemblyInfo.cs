using System.Runtime.CompilerServices;

// The template parser is internal; the part's tests and its example reach it.
[assembly: InternalsVisibleTo("Parts.Tests")]
[assembly: InternalsVisibleTo("Ejemplo")]
