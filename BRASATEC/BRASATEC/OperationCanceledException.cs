/*
 * Opaque 48-byte native exception object; only its leading vftable pointer is declared.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BRASATEC;

[NativeCppClass]
[StructLayout(LayoutKind.Sequential, Size = 48)]
internal struct OperationCanceledException
{
	private long vftable;
}
