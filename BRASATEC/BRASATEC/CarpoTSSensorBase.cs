/*
 * Opaque 264-byte native class image; only the leading vtable pointer is declared.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BRASATEC;

[NativeCppClass]
[StructLayout(LayoutKind.Sequential, Size = 264)]
[UnsafeValueType]
internal struct CarpoTSSensorBase
{
	private long vtable;
}
