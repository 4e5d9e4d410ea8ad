/*
 * Declares two opaque native-layout value types whose StructLayout Size, not their lone private
 * field, fixes them at 16 and 24 bytes.
 */
using System.Runtime;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace D2D1;

[StructLayout(LayoutKind.Sequential, Size = 16)]
[NativeCppClass]
[UnsafeValueType]
internal struct ColorF
{
	private float value;
}

[StructLayout(LayoutKind.Sequential, Size = 24)]
[NativeCppClass]
[UnsafeValueType]
internal struct Matrix3x2F
{
	private int value;
}
