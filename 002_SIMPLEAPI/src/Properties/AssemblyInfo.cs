using System.Runtime.CompilerServices;

// The template parser is internal; the part's tests reach it.
[assembly: InternalsVisibleTo("Parts.Tests")]
