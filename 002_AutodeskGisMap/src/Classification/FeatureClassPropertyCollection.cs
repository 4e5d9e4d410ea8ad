/*
 * Presents a native collection of feature class properties as a non-generic IList, filled for
 * example by FeatureClassDefinition.GetProperties. The explicit IList members cast to
 * FeatureClassProperty and forward to the typed members. The two CopyTo methods copy items one by
 * one with the same bounds checks. RemoveAt and the Enumerator work by index against the live
 * Count.
 */
using Autodesk.AutoCAD.Runtime;
using System;
using System.Collections;
using System.Runtime.InteropServices;

namespace Autodesk.Gis.Map.Classification
{
	public sealed partial class FeatureClassPropertyCollection : DisposableWrapper, IList
	{
		internal unsafe NativePropertyCollection* GetImpObj()
		{
			nint unmanagedObject = base.UnmanagedObject;
			void* pointer = unmanagedObject.ToPointer();
			GC.KeepAlive(this);
			return (NativePropertyCollection*)pointer;
		}

		internal FeatureClassPropertyCollection(nint array, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
			: base(array, autoDelete)
		{
		}

		/// <summary>
		/// array must be non-null, startAt must be non-negative, and array must be one-dimensional
		/// with startAt &lt; Length and Count + startAt &lt;= Length; otherwise
		/// ArgumentNullException, ArgumentOutOfRangeException or ArgumentException is thrown.
		/// Example: with Count 3 and Length 5, startAt 2 passes (3 + 2 = 5) and fills slots 2, 3
		/// and 4, while startAt 3 gives 6 &gt; 5 and throws. An empty collection with startAt equal
		/// to Length also throws, because startAt &lt; Length fails.
		/// </summary>
		public void CopyTo(FeatureClassProperty[] array, int startAt)
		{
			if (null == array)
			{
				throw new ArgumentNullException();
			}
			if (startAt < 0)
			{
				throw new ArgumentOutOfRangeException();
			}
			if (array.Rank == 1 && startAt < array.Length && Count + startAt <= array.Length)
			{
				int i = 0;
				// The guard stops the do-while from reading this[0] when Count is 0; Count is
				// reread on each pass.
				if (0 < Count)
				{
					do
					{
						array.SetValue(this[i], i + startAt);
						i++;
					}
					while (i < Count);
				}
				GC.KeepAlive(this);
				return;
			}
			throw new ArgumentException();
		}

		/// <summary>
		/// Same checks and copy as the typed CopyTo, with the parameter named size acting as the
		/// start index; SetValue throws if the array's element type cannot hold a
		/// FeatureClassProperty.
		/// </summary>
		void ICollection.CopyTo(Array array, int size)
		{
			if (null == array)
			{
				throw new ArgumentNullException();
			}
			if (size < 0)
			{
				throw new ArgumentOutOfRangeException();
			}
			if (array.Rank == 1 && size < array.Length && Count + size <= array.Length)
			{
				int i = 0;
				if (0 < Count)
				{
					do
					{
						array.SetValue(this[i], i + size);
						i++;
					}
					while (i < Count);
				}
				GC.KeepAlive(this);
				return;
			}
			throw new ArgumentException();
		}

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
		/// An argument of another type throws InvalidCastException at the cast, before any native
		/// call.
		/// </summary>
		int IList.Add(object value)
		{
			return Add((FeatureClassProperty)value);
		}

		[return: MarshalAs(UnmanagedType.U1)]
		bool IList.Contains(object value)
		{
			return Contains((FeatureClassProperty)value);
		}

		int IList.IndexOf(object value)
		{
			return IndexOf((FeatureClassProperty)value);
		}

		void IList.Insert(int index, object value)
		{
			Insert(index, (FeatureClassProperty)value);
		}

		void IList.Remove(object value)
		{
			Remove((FeatureClassProperty)value);
		}

		object IList.this[int i]
		{
			get
			{
				return this[i];
			}
			set
			{
				this[i] = (FeatureClassProperty)value;
			}
		}

		public IEnumerator GetEnumerator()
		{
			return new Enumerator(this);
		}

		/// <summary>
		/// The index goes to Module1 without a range check here.
		/// </summary>
		public unsafe void RemoveAt(int index)
		{
			Module1.FeatureClassPropertyCollection_RemoveAt(GetImpObj(), index);
			GC.KeepAlive(this);
		}

		private partial class Enumerator : IEnumerator
		{
			private FeatureClassPropertyCollection m_pCol;

			private int m_nIdx;

			public Enumerator(FeatureClassPropertyCollection properties)
			{
				m_pCol = properties;
				// -1 puts the cursor before the first item; MoveNext advances and compares with
				// Count each time, so an empty collection yields nothing.
				m_nIdx = -1;
			}

			[return: MarshalAs(UnmanagedType.U1)]
			public virtual bool MoveNext()
			{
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
