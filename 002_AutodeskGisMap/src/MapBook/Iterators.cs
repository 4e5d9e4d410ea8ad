/*
 * Gives the map book iterators their MoveNext, Reset and Current members by forwarding to native
 * iteration. The dictionary iterator reads key and value from the current entry and passes the
 * value through Module1.Wrap. The tile id collection forwards its list calls to the native item
 * list.
 */
using System;
using System.Collections;

namespace Autodesk.Gis.Map.MapBook
{
	internal unsafe partial class MapBookDictionaryIterator { public virtual bool MoveNext() => Module1.IterNext(GetImpObj()); public virtual object Current => Entry; public virtual object Key => Module1.IterEntry(GetImpObj()).Key; public virtual object Value => Module1.Wrap(Module1.IterEntry(GetImpObj()).Value); }
	public sealed unsafe partial class Container { sealed unsafe partial class ContainerIterator { public bool MoveNext() => Module1.IterNext(GetImpObj()); public void Reset() => Module1.IterReset(GetImpObj()); public object Current => Module1.IterCurrent(GetImpObj()); } }
	public sealed unsafe partial class TileIterator { public bool MoveNext() => Module1.IterNext(GetImpObj()); public void Reset() => Module1.IterReset(GetImpObj()); public Tile Current => (Tile)Module1.IterCurrent(GetImpObj()); }
	public sealed unsafe partial class TileIdCollection
	{
		public int Count => Module1.Items(GetImpObj()).Count;
		public TileId this[int i] => (TileId)Module1.Items(GetImpObj())[i];
		/// <summary>
		/// The cast to TileId comes first, so an object of another type throws before anything is
		/// stored. The result is Count - 1, which is the appended id's index.
		/// </summary>
		int IList.Add(object v) { Module1.Items(GetImpObj()).Add((TileId)v); return Count - 1; }
		/// <summary>
		/// Contains, IndexOf and Remove pass the object through without a cast.
		/// </summary>
		bool IList.Contains(object v) => Module1.Items(GetImpObj()).Contains(v);
		int IList.IndexOf(object v) => Module1.Items(GetImpObj()).IndexOf(v);
		void IList.Insert(int i, object v) => Module1.Items(GetImpObj()).Insert(i, (TileId)v);
		void IList.Remove(object v) => Module1.Items(GetImpObj()).Remove(v);
	}
}
