/*
 * Wraps native error parameter, error entry and error stack objects, and makes the stack
 * enumerable with foreach. The nested enumerator holds its host stack and an index. It reads the
 * stack's EntriesCount and indexer on every MoveNext and Current call, so entries are fetched one
 * at a time as the loop advances rather than copied up front.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map;

[Wrapper("AcMapErrorParameter")]
public sealed class ErrorParameter : DisposableWrapper
{
	internal unsafe AcMapErrorParameter* GetImpObj()
	{
		nint unmanagedObject = base.UnmanagedObject;
		void* pointer = unmanagedObject.ToPointer();
		GC.KeepAlive(this);
		return (AcMapErrorParameter*)pointer;
	}

	internal ErrorParameter(nint pUnmgdObj, [MarshalAs(UnmanagedType.U1)] bool bAutoDelete)
		: base(pUnmgdObj, bAutoDelete)
	{
	}
}
[Wrapper("AcMapErrorEntry")]
public sealed class ErrorEntry : DisposableWrapper
{
	internal unsafe AcMapErrorEntry* GetImpObj()
	{
		nint unmanagedObject = base.UnmanagedObject;
		void* pointer = unmanagedObject.ToPointer();
		GC.KeepAlive(this);
		return (AcMapErrorEntry*)pointer;
	}

	internal ErrorEntry(nint pUnmgdObj, [MarshalAs(UnmanagedType.U1)] bool bAutoDelete)
		: base(pUnmgdObj, bAutoDelete)
	{
	}
}

[Wrapper("AcMapErrorStack")]
public sealed partial class ErrorStack : DisposableWrapper, IEnumerable
{
	private sealed class ErrorStackEnumerator : IEnumerator
	{
		/// <summary>
		/// Starts at -1 so that the first MoveNext lands on entry 0.
		/// </summary>
		private int m_nCurrentIndex;

		private ErrorStack m_pHost;

		public object Current
		{
			get
			{
				// Both bounds are checked on every read because EntriesCount is read live. With a
				// count of 3, index -1 or 3 throws, and index 0 to 2 returns that entry.
				if (m_nCurrentIndex >= 0)
				{
					int nCurrentIndex = m_nCurrentIndex;
					if (nCurrentIndex < m_pHost.EntriesCount)
					{
						ErrorEntry result = m_pHost[nCurrentIndex];
						GC.KeepAlive(this);
						return result;
					}
				}
				// Reading Current before MoveNext or past the end is an invalid operation.
				throw new InvalidOperationException();
			}
		}

		internal ErrorStackEnumerator(ErrorStack host)
		{
			m_pHost = host;
			Reset();
		}

		[return: MarshalAs(UnmanagedType.U1)]
		public bool MoveNext()
		{
			// Increments before comparing. Once this returns false, later calls keep incrementing
			// and keep returning false, provided the count does not grow.
			m_nCurrentIndex++;
			bool result = m_nCurrentIndex < m_pHost.EntriesCount;
			GC.KeepAlive(this);
			return result;
		}

		public void Reset()
		{
			m_nCurrentIndex = -1;
		}
	}

	internal unsafe AcMapErrorStack* GetImpObj()
	{
		nint unmanagedObject = base.UnmanagedObject;
		void* pointer = unmanagedObject.ToPointer();
		GC.KeepAlive(this);
		return (AcMapErrorStack*)pointer;
	}

	internal ErrorStack(nint pUnmgdObj, [MarshalAs(UnmanagedType.U1)] bool bAutoDelete)
		: base(pUnmgdObj, bAutoDelete)
	{
	}

	protected sealed override void DeleteUnmanagedObject()
	{
	}

	public void SetErrorParameter(int classId, string message, string sql, int position)
	{
	}

	/// <summary>
	/// Each call builds a new enumerator positioned before the first entry, so separate loops never
	/// share a position.
	/// </summary>
	public IEnumerator GetEnumerator()
	{
		return new ErrorStackEnumerator(this);
	}
}
