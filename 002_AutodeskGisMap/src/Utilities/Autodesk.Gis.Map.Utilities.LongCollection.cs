/*
 * Presents a native NativeLongList as a non-generic IList of int values. The object-typed
 * interface members unbox their argument to int and forward it to the typed Add, Contains,
 * IndexOf, Insert and Remove, while RemoveAt goes directly to the native remove. The nested
 * enumerator reads Count on every step. Both CopyTo methods validate their arguments first, then
 * copy element by element through the IList indexer.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Utilities;

public sealed partial class LongCollection : DisposableWrapper, IList, ICollection
{
	private partial class Enumerator : IEnumerator
	{
		private LongCollection m_col;

		/// <summary>
		/// Starts at -1 so that the first MoveNext moves to element 0.
		/// </summary>
		private int m_i;

		public Enumerator(LongCollection col)
		{
			m_col = col;
			m_i = -1;
		}

		[return: MarshalAs(UnmanagedType.U1)]
		public virtual bool MoveNext()
		{
			m_i++;
			// Count is read live, so elements added during enumeration extend the loop.
			bool result = m_i < m_col.Count;
			GC.KeepAlive(this);
			return result;
		}

		public virtual void Reset()
		{
			m_i = -1;
		}
	}

	internal unsafe NativeLongList* GetImpObj()
	{
		nint unmanagedObject = base.UnmanagedObject;
		void* pointer = unmanagedObject.ToPointer();
		GC.KeepAlive(this);
		return (NativeLongList*)pointer;
	}

	internal LongCollection(nint array, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
		: base(array, autoDelete)
	{
	}

	/// <summary>
	/// Checks run in this order: null array, negative startAt, then rank and room. Example: with
	/// Count 3 and startAt 2 the array needs a length of at least 5, so a length of 4 throws
	/// ArgumentException.
	/// </summary>
	public void CopyTo(int[] array, int startAt)
	{
		if (null == array)
		{
			throw new ArgumentNullException();
		}
		if (startAt < 0)
		{
			throw new ArgumentOutOfRangeException();
		}
		if (array.Rank != 1 || Count + startAt > array.Length)
		{
			throw new ArgumentException();
		}
		int num = 0;
		if (0 < Count)
		{
			do
			{
				((IList)array)[num + startAt] = ((IList)this)[num];
				num++;
			}
			while (num < Count);
		}
		GC.KeepAlive(this);
	}

	/// <summary>
	/// Makes the same checks as the int[] overload, with size serving as the start index. SetValue
	/// throws InvalidCastException if the array's element type cannot hold the value.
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
		if (array.Rank != 1 || Count + size > array.Length)
		{
			throw new ArgumentException();
		}
		int num = 0;
		if (0 < Count)
		{
			do
			{
				array.SetValue(((IList)this)[num], num + size);
				num++;
			}
			while (num < Count);
		}
		GC.KeepAlive(this);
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

	/// <summary>
	/// A non-int argument throws InvalidCastException at the unboxing cast, and a null argument
	/// throws NullReferenceException.
	/// </summary>
	int IList.Add(object value)
	{
		return Add((int)value);
	}

	[return: MarshalAs(UnmanagedType.U1)]
	bool IList.Contains(object value)
	{
		return Contains((int)value);
	}

	int IList.IndexOf(object value)
	{
		return IndexOf((int)value);
	}

	void IList.Insert(int index, object value)
	{
		Insert(index, (int)value);
	}

	void IList.Remove(object value)
	{
		Remove((int)value);
	}

	/// <summary>
	/// Goes straight to the native remove rather than through a typed RemoveAt.
	/// </summary>
	unsafe void IList.RemoveAt(int index)
	{
		AcMapNative.CollLongSet_Remove(GetImpObj(), index);
		GC.KeepAlive(this);
	}

	/// <summary>
	/// Each call returns a new enumerator positioned before the first element.
	/// </summary>
	public IEnumerator GetEnumerator()
	{
		return new Enumerator(this);
	}
}
