using System;

namespace Autodesk.Gis.Map.DisplayManagement
{
	internal unsafe partial class ItemIterator { public bool MoveNext() => Module1.IterNext(GetImpObj()); public void Reset() => Module1.IterReset(GetImpObj()); public Item Current => (Item)Module1.IterCurrent(GetImpObj()); }
	public sealed unsafe partial class StyleReferenceIterator { public bool MoveNext() => Module1.IterNext(GetImpObj()); public void Reset() => Module1.IterReset(GetImpObj()); public StyleReference Current => (StyleReference)Module1.IterCurrent(GetImpObj()); }
	public unsafe partial class Group { private sealed unsafe partial class ItemEnumerator { public bool MoveNext() => Module1.IterNext(GetImpObj()); public void Reset() => Module1.IterReset(GetImpObj()); public object Current => Module1.IterCurrent(GetImpObj()); } }
	public unsafe partial class Element { private sealed unsafe partial class StyleReferenceEnumerator { public bool MoveNext() => Module1.IterNext(GetImpObj()); public void Reset() => Module1.IterReset(GetImpObj()); public object Current => Module1.IterCurrent(GetImpObj()); } }
	public sealed unsafe partial class Map { internal sealed unsafe partial class DrawOrderEnumerator { public bool MoveNext() => Module1.IterNext(GetImpObj()); public void Reset() => Module1.IterReset(GetImpObj()); public object Current => Module1.IterCurrent(GetImpObj()); } }
	public sealed unsafe partial class MapEnumerator { public bool MoveNext() => Module1.IterNext(GetImpObj()); public object Current => ((System.Collections.IDictionaryEnumerator)this).Entry; public string Key => (string)Module1.IterEntry(GetImpObj()).Key; public Autodesk.AutoCAD.DatabaseServices.ObjectId Value => (Autodesk.AutoCAD.DatabaseServices.ObjectId)Module1.IterEntry(GetImpObj()).Value; }
}
