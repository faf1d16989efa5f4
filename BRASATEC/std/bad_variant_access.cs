/*
 * Opaque 24-byte native std exception; only its leading vftable pointer is declared.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace std;

[NativeCppClass]
[StructLayout(LayoutKind.Sequential, Size = 24)]
internal struct bad_variant_access
{
    private long vftable;
}
