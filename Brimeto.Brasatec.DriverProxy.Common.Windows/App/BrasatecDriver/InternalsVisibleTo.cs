using System.Runtime.CompilerServices;

// The C# tests (tests/CsTests) check the bridge's internal mapping tables.
[assembly: InternalsVisibleTo("CsTests")]
