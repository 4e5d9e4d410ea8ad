/*
 * Gives three native-backed classification collections their list operations by forwarding each
 * call to the item list that Module1.Items returns for the wrapped native object. The error-code
 * collection stores its values directly, while the property and class collections gain only Clear
 * here, and the class collection also CopyTo.
 */
using System;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Classification
{
	public sealed unsafe partial class FeatureClassErrorCodeCollection
	{
		public int Count => Module1.Items(GetImpObj()).Count;
		public FeatureClassErrorCode this[int i] { get => (FeatureClassErrorCode)Module1.Items(GetImpObj())[i]; set => Module1.Items(GetImpObj())[i] = value; }
		/// <summary>
		/// Count is read after the add, so the result is the new item's index. On a list of 3 items
		/// it returns 3.
		/// </summary>
		public int Add(FeatureClassErrorCode v) { Module1.Items(GetImpObj()).Add(v); return Count - 1; }
		public bool Contains(FeatureClassErrorCode v) => IndexOf(v) >= 0;
		public int IndexOf(FeatureClassErrorCode v) => Module1.Items(GetImpObj()).IndexOf(v);
		public void Insert(int i, FeatureClassErrorCode v) => Module1.Items(GetImpObj()).Insert(i, v);
		public void Remove(FeatureClassErrorCode v) => Module1.Items(GetImpObj()).Remove(v);
		int System.Collections.IList.IndexOf(object v) => Module1.Items(GetImpObj()).IndexOf(v);
		/// <summary>
		/// The object overloads cast first, so a value of another type throws InvalidCastException
		/// before the list is touched. IndexOf(object) passes the object through without a cast.
		/// </summary>
		void System.Collections.IList.Insert(int i, object v) => Insert(i, (FeatureClassErrorCode)v);
		void System.Collections.IList.Remove(object v) => Remove((FeatureClassErrorCode)v);
		public void Clear() => Module1.Items(GetImpObj()).Clear();
		public void CopyTo(Array a, int i) => Module1.CopyItems(this, a, i);
		private partial class Enumerator { public object Current => m_pCol[m_nIdx]; }
	}
	public sealed unsafe partial class FeatureClassPropertyCollection { public void Clear() => Module1.Items(GetImpObj()).Clear(); }
	public sealed unsafe partial class RXClassCollection { public void Clear() => Module1.Items(GetImpObj()).Clear(); public void CopyTo(Array a, int i) => Module1.CopyItems(this, a, i); }
}
