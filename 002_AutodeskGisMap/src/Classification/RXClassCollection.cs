/*
 * Presents a native collection of RXClass objects as a non-generic IList. Explicit IList members
 * cast their arguments to RXClass and forward to the typed members. RemoveAt passes its index
 * straight to Module1, and the nested Enumerator steps through indices against the live Count.
 */
using Autodesk.AutoCAD.Runtime;
using System;
using System.Collections;
using System.Runtime.InteropServices;

namespace Autodesk.Gis.Map.Classification
{
	public sealed partial class RXClassCollection : DisposableWrapper, IList
	{
		/// <summary>
		/// Typed view of the base UnmanagedObject handle, passed to each native collection call;
		/// KeepAlive holds the wrapper reachable until the handle is read.
		/// </summary>
		internal unsafe NativeRXClassCollection* GetImpObj()
		{
			nint unmanagedObject = base.UnmanagedObject;
			void* pointer = unmanagedObject.ToPointer();
			GC.KeepAlive(this);
			return (NativeRXClassCollection*)pointer;
		}

		internal RXClassCollection(nint array, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
			: base(array, autoDelete)
		{
		}

		/// <summary>
		/// Synchronization is not offered: SyncRoot is null and IsSynchronized is false.
		/// </summary>
		object ICollection.SyncRoot => null;

		bool ICollection.IsSynchronized
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				return false;
			}
		}

		bool IList.IsFixedSize
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				return false;
			}
		}

		bool IList.IsReadOnly
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				return false;
			}
		}

		/// <summary>
		/// Object arguments of another type throw InvalidCastException here, before any native
		/// call.
		/// </summary>
		int IList.Add(object value)
		{
			return Add((RXClass)value);
		}

		[return: MarshalAs(UnmanagedType.U1)]
		bool IList.Contains(object value)
		{
			return Contains((RXClass)value);
		}

		int IList.IndexOf(object value)
		{
			return IndexOf((RXClass)value);
		}

		void IList.Insert(int index, object value)
		{
			Insert(index, (RXClass)value);
		}

		void IList.Remove(object value)
		{
			Remove((RXClass)value);
		}

		object IList.this[int i]
		{
			get
			{
				return this[i];
			}
			set
			{
				this[i] = (RXClass)value;
			}
		}

		public IEnumerator GetEnumerator()
		{
			return new Enumerator(this);
		}

		/// <summary>
		/// No bounds check happens before the native removal.
		/// </summary>
		public unsafe void RemoveAt(int index)
		{
			Module1.RXClassCollection_RemoveAt(GetImpObj(), index);
			GC.KeepAlive(this);
		}

		private partial class Enumerator : IEnumerator
		{
			private RXClassCollection m_pCol;

			private int m_nIdx;

			public Enumerator(RXClassCollection rxClasses)
			{
				m_pCol = rxClasses;
				m_nIdx = -1;
			}

			[return: MarshalAs(UnmanagedType.U1)]
			public virtual bool MoveNext()
			{
				// The index is incremented before the test, so from the -1 start the first call
				// checks index 0, and a Count of 0 ends the walk at once.
				m_nIdx++;
				bool result = m_nIdx < m_pCol.Count;
				GC.KeepAlive(this);
				return result;
			}

			public virtual void Reset()
			{
				m_nIdx = -1;
			}
		}
	}
}
