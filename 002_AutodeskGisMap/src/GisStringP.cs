/*
 * A 12-byte native-layout value whose copy construction and destruction run through native
 * helpers, called with pointers to the instance and, for copying, the source.
 */
using Microsoft.VisualC;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[NativeCppClass]
[MiscellaneousBits(64)]
[StructLayout(LayoutKind.Sequential, Size = 12)]
[DebugInfoInPDB]
internal struct GisStringP
{
	[SpecialName]
	public static unsafe void __ctor(GisStringP* thisNativeInstance, GisStringP* source)
	{
		Module1.__ctor(thisNativeInstance, source);
	}

	[SpecialName]
	public static unsafe void __dtor(GisStringP* thisNativeInstance)
	{
		Module1.__dtor(thisNativeInstance);
	}
}
