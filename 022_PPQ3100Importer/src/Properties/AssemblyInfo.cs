using System.Runtime.CompilerServices;

[assembly: InternalsVisibleTo("PPQ3100Importer.Tests")]
