/*
 * Enumerates object data records through a native record iterator. The indexer and the nested
 * RecordEnumerator both position this one object with Rewind and Next and read the entry through
 * Record. Indexer lookups made during a foreach therefore move the same position the enumerator
 * relies on. Count reports m_count, which both constructors start at zero.
 */
using System;
using Autodesk.AutoCAD.Runtime;

using Autodesk.Gis.Map.ObjectData;
using System.Collections;
using Autodesk.AutoCAD.Geometry;
using Autodesk.AutoCAD.Colors;
using Autodesk.AutoCAD.Interop;
using Autodesk.AutoCAD.Interop.Common;
using System.Runtime.InteropServices;

namespace Autodesk.Gis.Map.ObjectData
{
	[Wrapper("AcMapODRecordIterator")]
	public sealed partial class Records : DisposableWrapper, IEnumerable
	{
		internal Records(System.IntPtr unmanagedPtr, [MarshalAs(UnmanagedType.U1)] bool autoDel)
			: base(unmanagedPtr, autoDel)
		{
			m_count = 0;
		}

		internal Records()
		{
			m_count = 0;
		}

		internal unsafe AcMapODRecordIterator* GetImpObj()
		{
			IntPtr ptr = this.UnmanagedObject;
			void* ptrPtr = ptr.ToPointer();
			GC.KeepAlive(this);
			return (AcMapODRecordIterator*)ptrPtr;
		}

		public IEnumerator GetEnumerator()
		{
			return new RecordEnumerator(this);
		}

		public int Count
		{
			get
			{
				return m_count;
			}
		}

		/// <summary>
		/// Walks from the start on every call. For i = 3 it rewinds, then calls Next three times as
		/// idx goes 3, 2, 1; for i = 0 it only rewinds. An index outside 0 to Count - 1 returns
		/// null instead of throwing.
		/// </summary>
		public Record this[int i]
		{
			get
			{
				if (0 <= i && i < Count)
				{
					int idx = i;
					Rewind();
					if (i > 0)
					{
						do
						{
							Next();
						}
						while (--idx > 0);
					}
					return Record;
				}
				return null;
			}
		}

		private int m_count;

		private sealed class RecordEnumerator : IEnumerator
		{
			internal RecordEnumerator(Records pRecords)
			{
				m_pRecords = pRecords;
				Reset();
			}

			public object Current
			{
				get
				{
					// Throws InvalidOperationException before the first MoveNext and after
					// MoveNext has returned false.
					if (!m_bOutOfRange && !m_bBeforeFirstElem)
					{

						Record tmpRetVal = m_pRecords.Record;
						GC.KeepAlive(this);
						return tmpRetVal;
					}
					else
					{
						throw new InvalidOperationException();
					}
				}
			}

			[return: MarshalAs(UnmanagedType.U1)]
			public bool MoveNext()
			{
				// The first call does not advance, because Reset already rewound to the first
				// record. It returns false only when that rewind failed.
				if (m_bBeforeFirstElem)
				{
					m_bBeforeFirstElem = false;
					return !m_bOutOfRange;
				}
				if (m_bOutOfRange)
				{
					return false;
				}
				if (m_pRecords.Next())
				{
					GC.KeepAlive(this);
					return true;
				}
				else
				{
					// The flag stays set until Reset, so later calls return false without calling
					// Next again.
					m_bOutOfRange = true;
				}
				return false;
			}

			public void Reset()
			{
				m_bBeforeFirstElem = true;
				m_bOutOfRange = !m_pRecords.Rewind();

				GC.KeepAlive(this);
			}

			bool m_bBeforeFirstElem;

			bool m_bOutOfRange;

			Records m_pRecords;
		}
	}
}
