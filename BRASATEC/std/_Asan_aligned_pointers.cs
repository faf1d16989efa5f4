/*
 * Opaque 16-byte native std structure; only its first 8 bytes, Ptr, are declared.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace std;

[NativeCppClass]
[StructLayout(LayoutKind.Sequential, Size = 16)]
internal struct _Asan_aligned_pointers
{
    private long Ptr;
}
