/*
 * Exposes a native array of extended object IDs as a managed ICollection and IList. Count is the
 * int at offset 8 of the native object. Item i lives at the int read from the start of the native
 * object plus i times 16. The indexer, CopyTo and the enumerator all read the live native array
 * this way and never copy it. Disposal clears the array and then destroys and deletes it.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.FdoEnabler
{
	[Wrapper("AcMapObjectIdArrayEx")]
	public sealed partial class ObjectIdExCollection : DisposableWrapper, ICollection, IList
	{
		/// <summary>
		/// Walks the live native array and re-reads the count on every step, so it sees any change
		/// in length made while iterating.
		/// </summary>
		private sealed unsafe class ObjectIdExEnumerator : IEnumerator
		{
			/// <summary>
			/// This field is never read. Holding the reference keeps the owning collection
			/// reachable for as long as the enumerator is.
			/// </summary>
			private object m_mgdCol;

			private unsafe AcMapObjectIdArrayEx* m_col;

			private int m_i;

			public unsafe object Current
			{
				get
				{
					int i = m_i;
					// Current is valid only after MoveNext has returned true. At index -1 or past
					// the end it throws InvalidOperationException.
					if (i >= 0 && i < *(int*)((IntPtr)(void*)m_col + 8))
					{
						// Example: i = 2 gives an address 32 bytes past the base read from the
						// start of the native array.
						ObjectIdEx value = new ObjectIdEx(checked((IntPtr)unchecked((long)i * 16L + *(int*)m_col)));
						return value;
					}
					throw new InvalidOperationException();
				}
			}

			public unsafe ObjectIdExEnumerator(IntPtr col, object mgdCol)
			{
				m_mgdCol = mgdCol;
				m_col = (AcMapObjectIdArrayEx*)col.ToPointer();
				m_i = -1;
			}

			[return: MarshalAs(UnmanagedType.U1)]
			public unsafe bool MoveNext()
			{
				// The index is pre-incremented from -1, so the first call moves to item 0. With a
				// count of 0 it returns false at once.
				return ++m_i < *(int*)((IntPtr)(void*)m_col + 8);
			}

			public void Reset()
			{
				m_i = -1;
			}
		}

		protected sealed override unsafe void DeleteUnmanagedObject()
		{
			// Clear sets the native length to zero before the native destroy and delete run.
			Clear();
			AcMapObjectIdArrayEx* impObj = GetImpObj();
			if (impObj != null)
			{
				Module1.ObjectIdArrayExDestroy(impObj);
				Module1.delete(impObj);
			}
		}

		internal unsafe AcMapObjectIdArrayEx* GetImpObj()
		{
			IntPtr unmanagedObject = base.UnmanagedObject;
			return (AcMapObjectIdArrayEx*)unmanagedObject.ToPointer();
		}

		internal ObjectIdExCollection(IntPtr unmanagedPointer, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
			: base(unmanagedPointer, autoDelete)
		{
		}

		void ICollection.CopyTo(Array array, int index)
		{
			if (null == array)
			{
				throw new ArgumentNullException();
			}
			if (index < 0)
			{
				throw new ArgumentOutOfRangeException();
			}
			// The whole range must fit. With Count 3 and an array of length 5, index may be 0 to
			// 2.
			if (array.Rank != 1 || index >= array.Length || index + Count > array.Length)
			{
				throw new ArgumentException();
			}
			int num = 0;
			if (0 < Count)
			{
				do
				{
					((IList)array)[num + index] = this[num];
				}
				while (++num < Count);
			}
		}

		object ICollection.SyncRoot
		{
			get
			{
				return null;
			}
		}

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

		object IList.this[int index]
		{
			get
			{
				return this[index];
			}
			set { throw new NotSupportedException(); }
		}

		public unsafe ObjectIdEx this[int index]
		{
			get
			{
				// Builds the ObjectIdEx from the item's address, using the same arithmetic as the
				// enumerator's Current.
				ObjectIdEx value = new ObjectIdEx(checked((IntPtr)unchecked((long)index * 16L + *(int*)GetImpObj())));
				return value;
			}
		}

		public unsafe void RemoveAt(int index)
		{
			Module1.ObjectIdArrayExRemoveAt(GetImpObj(), index);
		}

		public unsafe void Clear()
		{
			// Emptying only sets the native length to zero through ObjectIdArrayExSetLength.
			Module1.ObjectIdArrayExSetLength(GetImpObj(), 0);
		}

		public unsafe int Count
		{
			get
			{
				return *(int*)((IntPtr)(void*)GetImpObj() + 8);
			}
		}

		public unsafe IEnumerator GetEnumerator()
		{
			AcMapObjectIdArrayEx* impObj = GetImpObj();
			return new ObjectIdExEnumerator((IntPtr)impObj, this);
		}

		public void CopyTo(ObjectIdEx[] array, int startAt)
		{
			if (null == array)
			{
				throw new ArgumentNullException();
			}
			if (startAt < 0)
			{
				throw new ArgumentOutOfRangeException();
			}
			if (array.Rank != 1 || startAt >= array.Length || Count + startAt > array.Length)
			{
				throw new ArgumentException();
			}
			int num = 0;
			if (0 < Count)
			{
				do
				{
					ObjectIdEx objectIdEx = this[num];
					array[num + startAt] = objectIdEx;
				}
				while (++num < Count);
			}
		}
	}
}
