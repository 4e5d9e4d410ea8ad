/*
 * Defines the result value types for import and export, the argument types for per-record export
 * events, and a wrapper around a native exporter that raises those events. The Exporter keeps one
 * delegate field per event. The first handler added registers a reactor bit through
 * ExporterReactorAddRef (1 for ready-for-export, 2 for exported, 4 for record error), and removing
 * the last handler calls ExporterReactorRelease with the same bit. The internal Fire methods raise
 * the events, and FireRecordReadyForExport folds every handler's ContinueExport setting into one
 * answer.
 */
using System;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.ImportExport;

/// <summary>
/// Counters from one import. They are set only through the constructor, and every getter returns
/// the stored value unchanged.
/// </summary>
[Wrapper("AcMapIE::CImportResults")]
public struct ImportResults
{
	private uint _EntitiesImported;

	private uint _EntitiesSkippedCouldNotTransform;

	private bool _EvaluateHatchFailed;

	private uint _EntitiesWithColorCloseToBackground;

	private uint _EntitiesClassified;

	private uint _EntitiesNotClassifiable;

	private uint _OutOfRangeNotFixed;

	public uint EntitiesImported => _EntitiesImported;

	public uint EntitiesSkippedCouldNotTransform => _EntitiesSkippedCouldNotTransform;

	public bool EvaluateHatchFailed
	{
		[return: MarshalAs(UnmanagedType.U1)]
		get
		{
			return _EvaluateHatchFailed;
		}
	}

	public uint EntitiesWithColorCloseToBackground => _EntitiesWithColorCloseToBackground;

	public uint EntitiesClassified => _EntitiesClassified;

	public uint EntitiesNotClassifiable => _EntitiesNotClassifiable;

	public uint OutOfRangeNotFixed => _OutOfRangeNotFixed;

	public ImportResults(uint entitiesImported, uint entitiesSkippedCouldNotTransform, [MarshalAs(UnmanagedType.U1)] bool evaluateHatchFailed, uint entitiesWithColorCloseToBackground, uint entitiesClassified, uint entitiesNotClassifiable, uint outOfRangeNotFixed)
	{
		_EntitiesImported = entitiesImported;
		_EntitiesSkippedCouldNotTransform = entitiesSkippedCouldNotTransform;
		_EvaluateHatchFailed = evaluateHatchFailed;
		_EntitiesWithColorCloseToBackground = entitiesWithColorCloseToBackground;
		_EntitiesClassified = entitiesClassified;
		_EntitiesNotClassifiable = entitiesNotClassifiable;
		_OutOfRangeNotFixed = outOfRangeNotFixed;
	}

	/// <summary>
	/// Hashes by a bitwise AND of two counters, both of which == compares, so values that compare
	/// equal hash alike. Example: 6 &amp; 3 gives 2.
	/// </summary>
	public override int GetHashCode()
	{
		return (int)(_EntitiesWithColorCloseToBackground & _EntitiesImported);
	}

	/// <summary>
	/// Two results are equal only when all seven fields match; the seventh comparison is returned
	/// directly once the first six agree.
	/// </summary>
	public static bool operator ==(ImportResults left, ImportResults right)
	{
		if (left._EntitiesClassified == right._EntitiesClassified && left._EntitiesImported == right._EntitiesImported && left._EntitiesNotClassifiable == right._EntitiesNotClassifiable && left._EntitiesSkippedCouldNotTransform == right._EntitiesSkippedCouldNotTransform && left._EntitiesWithColorCloseToBackground == right._EntitiesWithColorCloseToBackground && left._EvaluateHatchFailed == right._EvaluateHatchFailed)
		{
			return left._OutOfRangeNotFixed == right._OutOfRangeNotFixed;
		}
		return false;
	}

	public static bool operator !=(ImportResults left, ImportResults right)
	{
		return !(left == right);
	}
}
/// <summary>
/// Counters from one export, compared by value through Equals, == and !=.
/// </summary>
[Wrapper("AcMapIE::CExportResults")]
public struct ExportResults
{
	private uint _EntitiesExported;

	private uint _EntitiesSkippedCouldNotTransform;

	public uint EntitiesExported => _EntitiesExported;

	public uint EntitiesSkippedCouldNotTransform => _EntitiesSkippedCouldNotTransform;

	/// <summary>
	/// The exported count arrives as an int and is cast to uint, so in an unchecked context -1 is
	/// stored as 4294967295.
	/// </summary>
	public ExportResults(int entitiesExported, uint entitiesSkippedCouldNotTransform)
	{
		_EntitiesExported = (uint)entitiesExported;
		_EntitiesSkippedCouldNotTransform = entitiesSkippedCouldNotTransform;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	public override bool Equals(object obj)
	{
		// Any object that is not an ExportResults, including null, compares unequal; otherwise the
		// result comes from ==.
		return obj is ExportResults other && this == other;
	}

	public override int GetHashCode()
	{
		// Both fields also take part in ==, so equal results always produce the same hash.
		// Example: 5 & 4 gives 4.
		return (int)(_EntitiesSkippedCouldNotTransform & _EntitiesExported);
	}

	public static bool operator ==(ExportResults left, ExportResults right)
	{
		if (left._EntitiesExported == right._EntitiesExported)
		{
			return left._EntitiesSkippedCouldNotTransform == right._EntitiesSkippedCouldNotTransform;
		}
		return false;
	}

	public static bool operator !=(ExportResults left, ExportResults right)
	{
		return !(left == right);
	}
}
/// <summary>
/// Passed to RecordReadyForExport handlers. FireRecordReadyForExport combines the ContinueExport
/// value each handler leaves into the final value the caller reads.
/// </summary>
public class RecordReadyForExportEventArgs : EventArgs
{
	private Entity m_pEntity;

	/// <summary>
	/// Defaults to true, so when no handler is subscribed, or none sets it false, the flag stays
	/// true.
	/// </summary>
	private bool m_continueExport = true;

	public Entity Entity => m_pEntity;

	public bool ContinueExport
	{
		[return: MarshalAs(UnmanagedType.U1)]
		get
		{
			return m_continueExport;
		}
		[param: MarshalAs(UnmanagedType.U1)]
		set
		{
			m_continueExport = value;
		}
	}

	public RecordReadyForExportEventArgs(Entity entity)
	{
		m_pEntity = entity;
	}
}
public class RecordExportedEventArgs : EventArgs
{
	private Entity m_pEntity;

	public Entity Entity => m_pEntity;

	public RecordExportedEventArgs(Entity entity)
	{
		m_pEntity = entity;
	}
}
/// <summary>
/// Carries the error text and the entity involved for the ExportRecordError event.
/// </summary>
public class ExportRecordErrorEventArgs : EventArgs
{
	private string m_psError;

	private Entity m_pEntity;

	public string Error => m_psError;

	public Entity Entity => m_pEntity;

	public ExportRecordErrorEventArgs(string errorMessage, Entity entity)
	{
		m_psError = errorMessage;
		m_pEntity = entity;
	}
}

[Wrapper("AcMapIEExporter")]
public sealed partial class Exporter : DisposableWrapper
{
	private RecordReadyForExportEventHandler m_RecordReadyForExport;

	private RecordExportedEventHandler m_RecordExported;

	private ExportRecordErrorEventHandler m_ExportRecordError;

	/// <summary>
	/// Native reactor pointer, set to null in the constructor.
	/// </summary>
	private unsafe CExporterReactorImpl* m_ExporterReactor;

	public event RecordReadyForExportEventHandler RecordReadyForExport
	{
		add
		{
			if (m_RecordReadyForExport == null)
			{
				// Bit 1 covers RecordReadyForExport. Because the check is for a null list, only
				// the first subscriber triggers AddRef.
				ExporterReactorAddRef(1L);
			}
			m_RecordReadyForExport = (RecordReadyForExportEventHandler)Delegate.Combine(m_RecordReadyForExport, value);
			GC.KeepAlive(this);
		}
		remove
		{
			Delegate obj = Delegate.Remove(m_RecordReadyForExport, value);
			m_RecordReadyForExport = (RecordReadyForExportEventHandler)obj;
			if (obj == null)
			{
				ExporterReactorRelease(1L);
			}
		}
	}

	public event RecordExportedEventHandler RecordExported
	{
		add
		{
			if (m_RecordExported == null)
			{
				// Bit 2 covers RecordExported and is registered once, on the first handler.
				ExporterReactorAddRef(2L);
			}
			m_RecordExported = (RecordExportedEventHandler)Delegate.Combine(m_RecordExported, value);
			GC.KeepAlive(this);
		}
		remove
		{
			Delegate obj = Delegate.Remove(m_RecordExported, value);
			m_RecordExported = (RecordExportedEventHandler)obj;
			if (obj == null)
			{
				ExporterReactorRelease(2L);
			}
		}
	}

	public event ExportRecordErrorEventHandler ExportRecordError
	{
		add
		{
			if (m_ExportRecordError == null)
			{
				// Bit 4 covers ExportRecordError. The three events use the distinct bits 1, 2 and
				// 4, so each can be registered and released separately.
				ExporterReactorAddRef(4L);
			}
			m_ExportRecordError = (ExportRecordErrorEventHandler)Delegate.Combine(m_ExportRecordError, value);
			GC.KeepAlive(this);
		}
		remove
		{
			Delegate obj = Delegate.Remove(m_ExportRecordError, value);
			m_ExportRecordError = (ExportRecordErrorEventHandler)obj;
			if (obj == null)
			{
				// Released only when no ExportRecordError handler remains.
				ExporterReactorRelease(4L);
			}
		}
	}

	internal unsafe AcMapIEExporter* GetImpObj()
	{
		nint unmanagedObject = base.UnmanagedObject;
		void* pointer = unmanagedObject.ToPointer();
		GC.KeepAlive(this);
		return (AcMapIEExporter*)pointer;
	}

	internal unsafe Exporter(nint unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
		: base(unmanagedObjPtr, autoDelete)
	{
		m_ExporterReactor = null;
	}

	/// <summary>
	/// Exports everything by calling the Export overload with exportSelected false.
	/// </summary>
	public ExportResults Export()
	{
		return Export(exportSelected: false);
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
	/// Same pattern as the other wrappers: this class's cleanup runs in try and the base Dispose
	/// runs in finally, on both the managed and the finalizer path.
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
	/// Calls each handler in turn with the same argument object and ANDs their answers. Once any
	/// handler leaves ContinueExport false, the final value stays false even if a later handler
	/// sets it back to true. Example: handlers leaving true, false and true give false.
	/// </summary>
	internal void FireRecordReadyForExport(RecordReadyForExportEventArgs e)
	{
		if (m_RecordReadyForExport != null)
		{
			bool flag = true;
			int num = 0;
			Delegate[] invocationList = m_RecordReadyForExport.GetInvocationList();
			if (0 < invocationList.Length)
			{
				do
				{
					((RecordReadyForExportEventHandler)invocationList[num])(this, e);
					// Each handler still sees whatever value the previous handler left in e, but
					// the accumulated flag can only drop from true to false.
					flag = (e.ContinueExport ? flag : false);
					num++;
				}
				while (num < invocationList.Length);
			}
			// Writes the combined answer back, so the caller reads a single verdict from
			// e.ContinueExport. With no subscribers, e is left untouched.
			e.ContinueExport = flag;
		}
		GC.KeepAlive(this);
	}

	internal void FireRecordExported(RecordExportedEventArgs e)
	{
		if (m_RecordExported != null)
		{
			// Plain multicast call: handlers run in subscription order, and an exception from one
			// stops the rest.
			m_RecordExported(this, e);
		}
	}

	internal void FireExportRecordError(ExportRecordErrorEventArgs e)
	{
		if (m_ExportRecordError != null)
		{
			m_ExportRecordError(this, e);
		}
	}
}
