/*
 * Presents a native array of topology elements as a non-generic IList. RemoveAt and Clear pass the
 * raw array pointer from GetImpObj to a Module1 native function and then call GC.KeepAlive, so the
 * wrapper cannot be collected while native code still holds that pointer. The object-typed IList
 * members cast their argument to Element and forward to the typed overloads. CopyTo copies item by
 * item through the typed indexer, and the Enumerator steps from -1 against the live Count.
 */
using System;
using System.Collections;
using Autodesk.AutoCAD.Runtime;


namespace Autodesk.Gis.Map.Topology
{
	[global::Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapObjectPtrArray")]
	public sealed partial class ElementCollection : DisposableWrapper, global::System.Collections.IList
	{
		/// <summary>
		/// The KeepAlive here only covers reading the handle; callers add their own KeepAlive after
		/// they finish with the returned pointer.
		/// </summary>
		unsafe internal new NativeElementArray* GetImpObj()
		{
			var handlePointer = UnmanagedObject.ToPointer();
			global::System.GC.KeepAlive(this);
			return (NativeElementArray*)handlePointer;
		}
		
		
		internal ElementCollection(global::System.IntPtr array, bool autoDelete)
			: base(array, autoDelete)
		{
		}
		
		/// <summary>
		/// Requires a one-dimensional array with room from startAt. With Count 3 and a 5-slot
		/// array, startAt 2 fills slots 2 to 4, while startAt 3 needs 6 slots and throws
		/// ArgumentException. A zero-length array is always rejected, because startAt must also be
		/// below array.Length.
		/// </summary>
		public void CopyTo(global::Autodesk.Gis.Map.Topology.Element[] array, int startAt)
		{
			if (array == null)
			{
				throw new global::System.ArgumentNullException();
			}
			
			if (startAt < 0)
			{
				throw new global::System.ArgumentOutOfRangeException();
			}
			
			if (array.Rank == 1 && startAt < array.Length && (Count + startAt) <= array.Length)
			{
				for (int i = 0; i < Count; ++i)
				{
					array.SetValue(this[i], i + startAt);
				}
				
				global::System.GC.KeepAlive(this);
				return;
			}
			
			throw new global::System.ArgumentException();
		}
		
		/// <summary>
		/// Applies the same checks as the typed CopyTo, with size serving as the destination start
		/// index; SetValue throws if an item does not fit the array's element type.
		/// </summary>
		void System.Collections.ICollection.CopyTo(global::System.Array array, int size)
		{
			if (array == null)
			{
				throw new global::System.ArgumentNullException();
			}

			if (size < 0)
			{
				throw new global::System.ArgumentOutOfRangeException();
			}

			if (array.Rank == 1 && size < array.Length && (Count + size) <= array.Length)
			{
				for (int i = 0; i < Count; ++i)
				{
					array.SetValue(this[i], i + size);
				}

				global::System.GC.KeepAlive(this);
				return;
			}

			throw new global::System.ArgumentException();
		}

		object System.Collections.ICollection.SyncRoot
		{
			get
			{
				return null;
			}
		}

		bool System.Collections.ICollection.IsSynchronized
		{
			get
			{
				return false;
			}
		}
		
		bool IList.IsFixedSize
		{
			get
			{
				return false;
			}
		}

		bool IList.IsReadOnly
		{
			get
			{
				return false;
			}
		}

		/// <summary>
		/// A value of another type throws InvalidCastException here before any native call; null
		/// passes through to the typed Add.
		/// </summary>
		int System.Collections.IList.Add(object value)
		{
			return Add((global::Autodesk.Gis.Map.Topology.Element)value);
		}
		
		bool System.Collections.IList.Contains(object value)
		{
			return Contains((global::Autodesk.Gis.Map.Topology.Element)value);
		}
		
		int IList.IndexOf(object value)
		{
			return IndexOf((global::Autodesk.Gis.Map.Topology.Element)value);
		}

		void System.Collections.IList.Insert(int index, object value)
		{
			Insert(index, (global::Autodesk.Gis.Map.Topology.Element)value);
		}
		
		void System.Collections.IList.Remove(object value)
		{
			Remove((global::Autodesk.Gis.Map.Topology.Element)value);
		}

		object System.Collections.IList.this[int i]
		{
			get
			{
				return this[i];
			}
			set
			{
				this[i] = (global::Autodesk.Gis.Map.Topology.Element)value;
			}
		}

		/// <summary>
		/// The array pointer is reinterpreted as NativeElementArrayEdit* for the removal, whereas
		/// Clear passes it unchanged.
		/// </summary>
		unsafe public void RemoveAt(int index)
		{
			global::Autodesk.Gis.Map.Topology.Module1.TopoElementArrayRemoveAt((NativeElementArrayEdit*)GetImpObj(), index);
			global::System.GC.KeepAlive(this);
		}

		unsafe public void Clear()
		{
			global::Autodesk.Gis.Map.Topology.Module1.TopoElementArrayClear(GetImpObj());
			global::System.GC.KeepAlive(this);
		}

		unsafe public global::System.Collections.IEnumerator GetEnumerator()
		{
			return new Enumerator(this);
		}
		
		private partial class Enumerator : global::System.Collections.IEnumerator
		{
			private global::Autodesk.Gis.Map.Topology.ElementCollection m_col;
			private int m_i;
			
			unsafe public Enumerator(global::Autodesk.Gis.Map.Topology.ElementCollection col)
			{
				m_col = col;
				m_i = -1;
			}
			
			/// <summary>
			/// m_i starts at -1, so the first call moves to index 0 and an empty collection returns
			/// false at once; Count is read again on every step.
			/// </summary>
			unsafe public virtual bool MoveNext()
			{
				m_i++;
				
				var ret = (m_i < m_col.Count);
				global::System.GC.KeepAlive(this);
				return ret;
			}
			
			unsafe public virtual void Reset()
			{
				m_i = -1;
			}
		}
	}
}
