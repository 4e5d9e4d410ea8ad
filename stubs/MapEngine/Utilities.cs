// Stand-in for the native GIS engine: the utility value types.
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapObjectId
{
	public ulong drawingId() => default;
	public bool equals(AcMapObjectId* a0) => default;
	public int init(AcMapObjectId* a0) => default;
	public void nullId() { }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct QueryUnitCollectionImpl { }
