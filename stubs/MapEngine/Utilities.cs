// Stand-in for the native GIS engine: the utility value types (an object id is a drawing id and the object's id in it).
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapObjectId
{
	public ulong drawingId() { fixed (void* p = &this) return E.Get<ulong>(p, "Drawing"); }
	public bool equals(AcMapObjectId* a0) { fixed (void* p = &this) return drawingId() == a0->drawingId() && E.Get<int>(p, "Object") == E.Get<int>(a0, "Object"); }
	public int init(AcMapObjectId* a0) { fixed (void* p = &this) { E.Set(p, "Drawing", a0->drawingId()); E.Set(p, "Object", E.Get<int>(a0, "Object")); } return 0; }
	public void nullId() { fixed (void* p = &this) { E.Remove(p, "Drawing"); E.Remove(p, "Object"); } }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct QueryUnitCollectionImpl { }
