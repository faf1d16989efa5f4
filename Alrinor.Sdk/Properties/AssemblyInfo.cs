using System.Runtime.CompilerServices;

[assembly: InternalsVisibleTo("CsTests")]
