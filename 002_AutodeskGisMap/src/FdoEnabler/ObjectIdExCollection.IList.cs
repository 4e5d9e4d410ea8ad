/*
 * Makes the object-id collection read-only through the non-generic IList. Add, Insert and Remove
 * throw NotSupportedException, while lookup scans linearly.
 */
using System;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.FdoEnabler
{
	public sealed partial class ObjectIdExCollection
	{
		int System.Collections.IList.Add(object v) => throw new NotSupportedException();
		void System.Collections.IList.Insert(int i, object v) => throw new NotSupportedException();
		void System.Collections.IList.Remove(object v) => throw new NotSupportedException();
		bool System.Collections.IList.Contains(object v) => ((System.Collections.IList)this).IndexOf(v) >= 0;
		/// <summary>
		/// Returns the first index whose item's Equals accepts v, or -1 when none does, so an empty
		/// collection gives -1.
		/// </summary>
		int System.Collections.IList.IndexOf(object v) { for (int i = 0; i < Count; i++) if (this[i].Equals(v)) return i; return -1; }
	}
}
