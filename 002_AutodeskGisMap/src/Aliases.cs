/*
 * Wraps a native alias collection object and exposes two .NET events, AliasAdded and AliasDeleted,
 * which the internal Fire methods raise. Each event keeps its own delegate field. The first
 * handler added calls AliasesReactorAddRef with that event's bit (1 for added, 2 for deleted), and
 * removing the last handler calls AliasesReactorRelease with the same bit. Disposal goes through
 * Dispose(bool), which runs DisposeInternal before the base class finishes.
 */
using System;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map;

[Wrapper("AcMapAliases")]
public sealed partial class Aliases : DisposableWrapper
{
	private AliasAddedEventHandler m_AliasAdded;

	private AliasDeletedEventHandler m_AliasDeleted;

	/// <summary>
	/// Native reactor pointer, set to null in the constructor.
	/// </summary>
	private unsafe CAliasesReactorImpl* m_AliasesReactor;

	public event AliasAddedEventHandler AliasAdded
	{
		add
		{
			// Registers with the reactor only when the list goes from empty to non-empty, so any
			// number of subscribers share one registration for bit 1.
			if (m_AliasAdded == null)
			{
				AliasesReactorAddRef(1L);
			}
			m_AliasAdded = (AliasAddedEventHandler)Delegate.Combine(m_AliasAdded, value);
			GC.KeepAlive(this);
		}
		remove
		{
			Delegate obj = Delegate.Remove(m_AliasAdded, value);
			m_AliasAdded = (AliasAddedEventHandler)obj;
			// Bit 1 is released once the list left after removal is null, which pairs with the
			// single AddRef made for the first subscriber.
			if (obj == null)
			{
				AliasesReactorRelease(1L);
			}
		}
	}

	public event AliasDeletedEventHandler AliasDeleted
	{
		add
		{
			if (m_AliasDeleted == null)
			{
				AliasesReactorAddRef(2L);
			}
			m_AliasDeleted = (AliasDeletedEventHandler)Delegate.Combine(m_AliasDeleted, value);
			GC.KeepAlive(this);
		}
		remove
		{
			Delegate obj = Delegate.Remove(m_AliasDeleted, value);
			m_AliasDeleted = (AliasDeletedEventHandler)obj;
			if (obj == null)
			{
				AliasesReactorRelease(2L);
			}
		}
	}

	/// <summary>
	/// Reads the raw native pointer held by the base wrapper; GC.KeepAlive keeps this wrapper
	/// reachable until the pointer has been read.
	/// </summary>
	internal unsafe AcMapAliases* GetImpObj()
	{
		nint unmanagedObject = base.UnmanagedObject;
		void* pointer = unmanagedObject.ToPointer();
		GC.KeepAlive(this);
		return (AcMapAliases*)pointer;
	}

	internal unsafe Aliases(nint pUnmgdObj, [MarshalAs(UnmanagedType.U1)] bool bAutoDelete)
		: base(pUnmgdObj, bAutoDelete)
	{
		m_AliasesReactor = null;
	}

	protected sealed override void DeleteUnmanagedObject()
	{
	}

	private void DisposeManaged()
	{
		if (!base.IsDisposed)
		{
			DisposeInternal(true);
		}
	}

	private void DisposeUnmanaged()
	{
		DisposeInternal(false);
	}

	/// <summary>
	/// Both branches run this class's cleanup inside try and call the base Dispose in finally, so
	/// base cleanup still runs if DisposeInternal throws. Only the managed branch skips
	/// DisposeInternal when the object is already disposed.
	/// </summary>
	protected sealed override void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
	{
		if (disposing)
		{
			try
			{
				DisposeManaged();
			}
			finally
			{
				base.Dispose(true);
			}
		}
		else
		{
			try
			{
				DisposeUnmanaged();
			}
			finally
			{
				base.Dispose(false);
			}
		}
	}

	/// <summary>
	/// Invokes every AliasAdded handler synchronously in subscription order; with no subscribers it
	/// does nothing.
	/// </summary>
	internal void FireAliasAdded(AliasAddedEventArgs e)
	{
		if (m_AliasAdded != null)
		{
			m_AliasAdded(this, e);
		}
	}

	internal void FireAliasDeleted(AliasDeletedEventArgs e)
	{
		if (m_AliasDeleted != null)
		{
			m_AliasDeleted(this, e);
		}
	}
}
