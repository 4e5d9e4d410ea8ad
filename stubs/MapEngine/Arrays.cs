// Stand-in for the engine SDK's array containers (AcArray of object pointers or values): an array block keeps its items in the state table.
using System;
using System.Collections.Generic;

internal unsafe partial class Module1
{
	internal static List<object> Items(void* a)
	{
		var d = EngineStore.State(a);
		if (!d.TryGetValue("items", out var l)) d["items"] = l = new List<object>();
		return (List<object>)l;
	}
	internal static T* NewArray<T>() where T : unmanaged => EngineStore.New<T>();
}

internal unsafe partial class Module1
{
	/// <summary>Iterator blocks walk their items with a 1-based cursor: 0 is before the first.</summary>
	internal static bool IterNext(void* it) { int c = EngineStore.Get<int>(it, "cur") + 1; EngineStore.Set(it, "cur", c); return c <= Items(it).Count; }
	internal static void IterReset(void* it) => EngineStore.Set(it, "cur", 0);
	internal static object IterCurrent(void* it) { int c = EngineStore.Get<int>(it, "cur"); if (c < 1 || c > Items(it).Count) throw new InvalidOperationException(); return Wrap(Items(it)[c - 1]); }
	/// <summary>An engine object pointer comes back as its managed wrapper (by native class); a value as itself.</summary>
	internal static object Wrap(object v) => v is IntPtr p && Autodesk.AutoCAD.Runtime.RXObject.NativeClass.TryGetValue(p, out var n) && Autodesk.AutoCAD.Runtime.RXObject.WrapperType(n) is Type t ? Autodesk.AutoCAD.Runtime.DisposableWrapper.Create(t, p, false) : v;
	internal static void CopyItems(System.Collections.IEnumerable c, Array a, int i) { foreach (var x in c) a.SetValue(x, i++); }
}
internal unsafe partial class Module1
{
	internal static System.Collections.DictionaryEntry IterEntry(void* it) { int c = EngineStore.Get<int>(it, "cur"); if (c < 1 || c > Items(it).Count) throw new InvalidOperationException(); return (System.Collections.DictionaryEntry)Items(it)[c - 1]; }
}
internal unsafe partial class Module1
{
	/// <summary>A new iterator block over the owner's items.</summary>
	internal static T* NewIterator<T>(void* owner) where T : unmanaged { T* it = EngineStore.New<T>(); EngineStore.State(it)["items"] = Items(owner); return it; }
}
internal unsafe partial class Module1
{
	/// <summary>Name/value iterator blocks: a list of name/value entries and a 0-based cursor.</summary>
	internal static void PairRewind(void* it) => EngineStore.Set(it, "pos", 0);
	internal static void PairStep(void* it) => EngineStore.Set(it, "pos", EngineStore.Get<int>(it, "pos") + 1);
	internal static bool PairDone(void* it) => EngineStore.Get<int>(it, "pos") >= Items(it).Count;
	internal static bool PairGet(void* it, ref string name, ref string value) { if (PairDone(it)) return false; var e = (System.Collections.DictionaryEntry)Items(it)[EngineStore.Get<int>(it, "pos")]; name = (string)e.Key; value = (string)e.Value; return true; }
	static int PairIndex(void* it, string name) => Items(it).FindIndex(o => string.Equals((string)((System.Collections.DictionaryEntry)o).Key, name, StringComparison.OrdinalIgnoreCase));
	internal static bool PairFind(void* it, ref string value, string name) { int i = PairIndex(it, name); if (i < 0) return false; value = (string)((System.Collections.DictionaryEntry)Items(it)[i]).Value; return true; }
	internal static void PairSet(void* it, string name, string value) { int i = PairIndex(it, name); if (i < 0) throw new ArgumentException(name); Items(it)[i] = new System.Collections.DictionaryEntry(name, value); }
	internal static int PairAdd(void* it, string name, string value) { if (PairIndex(it, name) >= 0) throw new ArgumentException(name); Items(it).Add(new System.Collections.DictionaryEntry(name, value)); return Items(it).Count - 1; }
	internal static void PairRemove(void* it, string name) { int i = PairIndex(it, name); if (i >= 0) Items(it).RemoveAt(i); }
}

internal unsafe partial class Module1
{
	/// <summary>The SDK array templates the wrapper inlines: set, find from an index, remove, clear, assign.</summary>
	static int FindFrom(void* a, object v, int start) { var l = Items(a); for (int i = Math.Max(start, 0); i < l.Count; i++) if (Equals(l[i], v)) return i; return -1; }
	internal static void FeatureClassErrorCodeCollection_RemoveAt(ErrCodeArray* a0, int a1) => Items(a0).RemoveAt(a1);
	internal static void FeatureClassPropertyCollection_RemoveAt(NativePropertyCollection* a0, int a1) => Items(a0).RemoveAt(a1);
	internal static int FindIndexFrom(NativeLongList* a0, int* a1, int a2) => FindFrom(a0, *a1, a2);
	internal static void RXClassCollection_RemoveAt(NativeRXClassCollection* a0, int a1) => Items(a0).RemoveAt(a1);
	internal static void RemoveAt(NativeLongList* a0, int a1) => Items(a0).RemoveAt(a1);
	internal static void RxClassArrayRemoveAt(NativeRXClassCollection* a0, int a1) => Items(a0).RemoveAt(a1);
	internal static void ErrCodeArrayRemoveAt(ErrCodeArray* a0, int a1) => Items(a0).RemoveAt(a1);
	internal static void PropertyArrayRemoveAt(NativePropertyCollection* a0, int a1) => Items(a0).RemoveAt(a1);
	internal static NativeRXClassCollection* RxClassArraySetAt(NativeRXClassCollection* a0, int a1, AcRxClass** a2) { Items(a0)[a1] = (IntPtr)(*a2); return a0; }
	internal static int RxClassArrayFindFrom(NativeRXClassCollection* a0, AcRxClass** a1, int a2) => FindFrom(a0, (IntPtr)(*a1), a2);
	internal static ErrCodeArray* ErrCodeArraySetAt(ErrCodeArray* a0, int a1, AcMapObjClass.EErrCode* a2) { Items(a0)[a1] = *a2; return a0; }
	internal static int ErrCodeArrayFindFrom(ErrCodeArray* a0, AcMapObjClass.EErrCode* a1, int a2) => FindFrom(a0, *a1, a2);
	internal static NativePropertyCollection* PropertyArraySetAt(NativePropertyCollection* a0, int a1, AcMapObjClassProperty** a2) { Items(a0)[a1] = (IntPtr)(*a2); return a0; }
	internal static int PropertyArrayFindFrom(NativePropertyCollection* a0, AcMapObjClassProperty** a1, int a2) => FindFrom(a0, (IntPtr)(*a1), a2);
	internal static void TileIdCollectionRemoveAt(NativeTileIdCollection* a0, int a1) => Items(a0).RemoveAt(a1);
	/// <summary>
	/// Only shortens the list: a length above the current count makes RemoveRange throw
	/// ArgumentException, whereas an SDK AcArray can also be lengthened.
	/// </summary>
	internal static void TileIdCollectionSetLength(NativeTileIdCollection* a0, int a1) { var l = Items(a0); l.RemoveRange(a1, l.Count - a1); }
	internal static void TopoElementArrayRemoveAt(NativeElementArrayEdit* a0, int a1) => Items(a0).RemoveAt(a1);
	internal static void HalfEdgeArrayRemoveAt(NativeHalfEdgeArrayEdit* a0, int a1) => Items(a0).RemoveAt(a1);
	internal static void FullEdgeArrayRemoveAt(NativeFullEdgeArrayEdit* a0, int a1) => Items(a0).RemoveAt(a1);
	internal static void PolygonArrayRemoveAt(NativePolygonArrayEdit* a0, int a1) => Items(a0).RemoveAt(a1);
	internal static void NodeArrayRemoveAt(NativeNodeArrayEdit* a0, int a1) => Items(a0).RemoveAt(a1);
	internal static void RingArrayRemoveAt(NativeRingArrayEdit* a0, int a1) => Items(a0).RemoveAt(a1);
	internal static NativeElementArrayEdit* TopoElementArraySetAt(NativeElementArrayEdit* a0, int a1, AcMapTopoElement** a2) { Items(a0)[a1] = (IntPtr)(*a2); return a0; }
	internal static int TopoElementArrayFindFrom(NativeElementArrayEdit* a0, AcMapTopoElement** a1, int a2) => FindFrom(a0, (IntPtr)(*a1), a2);
	internal static NativeHalfEdgeArrayEdit* HalfEdgeArraySetAt(NativeHalfEdgeArrayEdit* a0, int a1, AcMapTopoHalfEdge** a2) { Items(a0)[a1] = (IntPtr)(*a2); return a0; }
	internal static int HalfEdgeArrayFindFrom(NativeHalfEdgeArrayEdit* a0, AcMapTopoHalfEdge** a1, int a2) => FindFrom(a0, (IntPtr)(*a1), a2);
	internal static NativeFullEdgeArrayEdit* FullEdgeArraySetAt(NativeFullEdgeArrayEdit* a0, int a1, AcMapTopoFullEdge** a2) { Items(a0)[a1] = (IntPtr)(*a2); return a0; }
	internal static int FullEdgeArrayFindFrom(NativeFullEdgeArrayEdit* a0, AcMapTopoFullEdge** a1, int a2) => FindFrom(a0, (IntPtr)(*a1), a2);
	internal static NativePolygonArrayEdit* PolygonArraySetAt(NativePolygonArrayEdit* a0, int a1, AcMapTopoPolygon** a2) { Items(a0)[a1] = (IntPtr)(*a2); return a0; }
	internal static int PolygonArrayFindFrom(NativePolygonArrayEdit* a0, AcMapTopoPolygon** a1, int a2) => FindFrom(a0, (IntPtr)(*a1), a2);
	internal static NativeNodeArrayEdit* NodeArraySetAt(NativeNodeArrayEdit* a0, int a1, AcMapTopoNode** a2) { Items(a0)[a1] = (IntPtr)(*a2); return a0; }
	internal static int NodeArrayFindFrom(NativeNodeArrayEdit* a0, AcMapTopoNode** a1, int a2) => FindFrom(a0, (IntPtr)(*a1), a2);
	internal static NativeRingArrayEdit* RingArraySetAt(NativeRingArrayEdit* a0, int a1, AcMapTopoRing** a2) { Items(a0)[a1] = (IntPtr)(*a2); return a0; }
	internal static int RingArrayFindFrom(NativeRingArrayEdit* a0, AcMapTopoRing** a1, int a2) => FindFrom(a0, (IntPtr)(*a1), a2);
	internal static EntryArray* MapValueArraySetAt(EntryArray* a0, int a1, AcMapValue** a2) { Items(a0)[a1] = (IntPtr)(*a2); return a0; }
	internal static void Point3dArrayCopyFrom(NativePoint3dArray* a0, NativePoint3dArray* a1) { Items(a0).Clear(); Items(a0).AddRange(Items(a1)); }
	internal static void ObjectIdArrayCopyFrom(NativeObjectIdArray* a0, NativeObjectIdArray* a1) { Items(a0).Clear(); Items(a0).AddRange(Items(a1)); }
	internal static void RemoveOverlayDataAt(NativeOverlayDataArray* a0, int a1) => Items(a0).RemoveAt(a1);
	internal static void TopoElementArrayClear(NativeElementArray* a0) => Items(a0).Clear();
	internal static void PolygonArrayClear(NativePolygonArray* a0) => Items(a0).Clear();
	internal static void NodeArrayClear(NativeNodeArray* a0) => Items(a0).Clear();
	internal static void FullEdgeArrayClear(NativeFullEdgeArray* a0) => Items(a0).Clear();
	internal static void HalfEdgeArrayClear(HalfEdgeCollectionImp* a0) => Items(a0).Clear();
	internal static void RingArrayClear(NativeRingArray* a0) => Items(a0).Clear();
	internal static void TopologySourceArrayRemoveAt(TopologySourceNative* a0, int a1) => Items(a0).RemoveAt(a1);
}
