// Stand-in for the native GIS engine: the utility value types (an object id is a drawing id and the object's id in it).
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapObjectId
{
	public ulong drawingId() { fixed (void* p = &this) return EngineStore.Get<ulong>(p, "Drawing"); }
	public bool equals(AcMapObjectId* a0) { fixed (void* p = &this) return drawingId() == a0->drawingId() && EngineStore.Get<int>(p, "Object") == EngineStore.Get<int>(a0, "Object"); }
	public int init(AcMapObjectId* a0) { fixed (void* p = &this) { EngineStore.Set(p, "Drawing", a0->drawingId()); EngineStore.Set(p, "Object", EngineStore.Get<int>(a0, "Object")); } return 0; }
	public void nullId() { fixed (void* p = &this) { EngineStore.Remove(p, "Drawing"); EngineStore.Remove(p, "Object"); } }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct QueryUnitCollectionImpl { }
