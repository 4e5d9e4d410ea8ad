/*
 * Defines the argument types carried by the alias events, together with a thin wrapper over a
 * native drive alias object.
 */
using System;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map;

public class AliasAddedEventArgs : EventArgs
{
	private DriveAlias m_pAlias;

	public DriveAlias Alias => m_pAlias;

	public AliasAddedEventArgs(DriveAlias value)
	{
		m_pAlias = value;
	}
}
public class AliasDeletedEventArgs : EventArgs
{
	/// <summary>
	/// Deletion passes only the alias name and path as strings, whereas AliasAddedEventArgs carries
	/// a DriveAlias wrapper.
	/// </summary>
	private string m_psName;

	private string m_psPath;

	public string Name => m_psName;

	public string Path => m_psPath;

	public AliasDeletedEventArgs(string name, string path)
	{
		m_psName = name;
		m_psPath = path;
	}
}

[Wrapper("AcMapDriveAlias")]
public sealed class DriveAlias : DisposableWrapper
{
	/// <summary>
	/// Returns the native pointer behind this wrapper and keeps the wrapper alive until the pointer
	/// has been read.
	/// </summary>
	internal unsafe AcMapDriveAlias* GetImpObj()
	{
		nint unmanagedObject = base.UnmanagedObject;
		void* pointer = unmanagedObject.ToPointer();
		GC.KeepAlive(this);
		return (AcMapDriveAlias*)pointer;
	}

	internal DriveAlias(nint pUnmgdObj, [MarshalAs(UnmanagedType.U1)] bool bAutoDelete)
		: base(pUnmgdObj, bAutoDelete)
	{
	}
}
