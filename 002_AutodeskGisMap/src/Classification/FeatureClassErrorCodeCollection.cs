/*
 * Presents a native array of feature class error codes as a non-generic IList. The explicit IList
 * members cast their object arguments to FeatureClassErrorCode and forward to the typed members.
 * RemoveAt passes its index straight to the native array, and the nested Enumerator walks indices
 * against the live Count.
 */
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using System;
using System.Collections;
using System.Runtime.InteropServices;

namespace Autodesk.Gis.Map.Classification
{
	public sealed partial class FeatureClassErrorCodeCollection : DisposableWrapper, IList
	{
		internal unsafe ErrCodeArray* GetImpObj()
		{
			nint unmanagedObject = base.UnmanagedObject;
			void* pointer = unmanagedObject.ToPointer();
			GC.KeepAlive(this);
			return (ErrCodeArray*)pointer;
		}

		internal FeatureClassErrorCodeCollection(nint array, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
			: base(array, autoDelete)
		{
		}

		/// <summary>
		/// No synchronization object is offered and IsSynchronized is false, so callers sharing the
		/// collection across threads must lock on an object of their own.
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
		/// An argument of an unrelated type throws InvalidCastException at the cast, before
		/// reaching the native array.
		/// </summary>
		int IList.Add(object value)
		{
			return Add((FeatureClassErrorCode)value);
		}

		[return: MarshalAs(UnmanagedType.U1)]
		bool IList.Contains(object value)
		{
			return Contains((FeatureClassErrorCode)value);
		}

		object IList.this[int i]
		{
			get
			{
				return this[i];
			}
			set
			{
				this[i] = (FeatureClassErrorCode)value;
			}
		}

		public IEnumerator GetEnumerator()
		{
			return new Enumerator(this);
		}

		/// <summary>
		/// The index is not range-checked here; it goes to Module1 as given.
		/// </summary>
		public unsafe void RemoveAt(int index)
		{
			Module1.FeatureClassErrorCodeCollection_RemoveAt(GetImpObj(), index);
			GC.KeepAlive(this);
		}

		private partial class Enumerator : IEnumerator
		{
			private FeatureClassErrorCodeCollection m_pCol;

			private int m_nIdx;

			public Enumerator(FeatureClassErrorCodeCollection classErrCode)
			{
				m_pCol = classErrCode;
				// Starting at -1 makes the first MoveNext land on index 0.
				m_nIdx = -1;
			}

			[return: MarshalAs(UnmanagedType.U1)]
			public virtual bool MoveNext()
			{
				// Count is read on every call, so removing items mid-enumeration shortens the
				// walk; with an empty collection the first call returns false.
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
