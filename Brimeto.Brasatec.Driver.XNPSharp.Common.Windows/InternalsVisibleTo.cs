using System.Runtime.CompilerServices;

// The SX-series driver (034) is built on the stack's internal types; the shared C# test project
// tests them.
[assembly: InternalsVisibleTo("Brimeto.Brasatec.Driver.XNPSharp.SXSeries.Windows")]
[assembly: InternalsVisibleTo("CsTests")]
