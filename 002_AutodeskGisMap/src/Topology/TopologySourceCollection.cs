/*
 * Wraps a native array of topology sources as an IList. Removal goes to a native helper, and
 * elements are read through the pointer that GetImpObj returns. The nested Enumerator walks
 * indexes from -1 up to Count and builds a new TopologySource wrapper on each read of Current.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Topology
{
	[Wrapper("AcMapTopologySourceArray")]
	public sealed partial class TopologySourceCollection : DisposableWrapper, IList, ICollection, IEnumerable
	{
		private class Enumerator : IEnumerator
		{
			private TopologySourceCollection m_pCol;

			private int m_nIdx;

			public unsafe object Current
			{
				get
				{
					// Current throws before the first MoveNext, while the index is -1, and once
					// the index has passed the end.
					if (m_nIdx >= 0 && m_nIdx < m_pCol.Count)
					{
						TopologySourceNative* ptr = m_pCol.GetImpObj();
						// The native object's first field holds the array's start address and each
						// element is 16 bytes, so index 2 gives start + 32.
						object result = new TopologySource((long)m_nIdx * 16L + *(long*)ptr);
						GC.KeepAlive(this);
						return result;
					}
					throw new InvalidOperationException();
				}
			}

			public Enumerator(TopologySourceCollection col)
			{
				m_pCol = col;
				m_nIdx = -1;
			}

			public virtual bool MoveNext()
			{
				m_nIdx = m_nIdx + 1;
				// Count is read again on every step rather than fixed when enumeration starts.
				bool result = m_nIdx < m_pCol.Count;
				GC.KeepAlive(this);
				return result;
			}

			public virtual void Reset()
			{
				m_nIdx = -1;
			}
		}

		internal unsafe TopologySourceNative* GetImpObj()
		{
			nint unmanagedObject = base.UnmanagedObject;
			void* ptr = unmanagedObject.ToPointer();
			GC.KeepAlive(this);
			return (TopologySourceNative*)ptr;
		}

		internal TopologySourceCollection(nint unmanagedPointer, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
			: base(unmanagedPointer, autoDelete)
		{
		}

		object ICollection.SyncRoot => null;

		bool ICollection.IsSynchronized => false;

		/// <summary>
		/// Always evaluates to false, so the collection reports that it can grow and shrink.
		/// </summary>
		bool IList.IsFixedSize => 0 != 0;

		bool IList.IsReadOnly => false;

		/// <summary>
		/// The IList members cast object to TopologySource, so an argument of another type throws
		/// InvalidCastException.
		/// </summary>
		int IList.Add(object value)
		{
			return Add((TopologySource)value);
		}

		[return: MarshalAs(UnmanagedType.U1)]
		bool IList.Contains(object value)
		{
			return Contains((TopologySource)value);
		}

		int IList.IndexOf(object value)
		{
			return IndexOf((TopologySource)value);
		}

		void IList.Insert(int index, object value)
		{
			Insert(index, (TopologySource)value);
		}

		/// <summary>
		/// A value not found in the collection throws ArgumentException rather than being ignored;
		/// otherwise its index is passed to the native removal.
		/// </summary>
		public unsafe void Remove(TopologySource value)
		{
			int num = IndexOf(value);
			if (num == -1)
			{
				throw new ArgumentException();
			}
			Module1.TopologySourceArrayRemoveAt(GetImpObj(), num);
			GC.KeepAlive(this);
		}

		void IList.Remove(object value)
		{
			Remove((TopologySource)value);
		}

		object IList.this[int i] 
		{
			get
			{
				return this[i];
			}
			set
			{
				this[i] =(TopologySource) value;
			}
		}

		public IEnumerator GetEnumerator()
		{
			return new Enumerator(this);
		}
	}
}
