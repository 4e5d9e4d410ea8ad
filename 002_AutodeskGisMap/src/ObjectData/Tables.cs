/*
 * Wraps a native object data container, adding only constructors and the typed pointer accessor.
 */
using Autodesk.AutoCAD.Runtime;
using System;
using System.Runtime.InteropServices;

namespace Autodesk.Gis.Map.ObjectData
{
	[Wrapper("AcMapODContainer")]
	public sealed class Tables : DisposableWrapper
	{
		internal Tables(nint unmanagedPointer, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
			: base(unmanagedPointer, autoDelete)
		{
		}

		private Tables()
		{
		}

		internal unsafe AcMapODContainer* GetImpObj()
		{
			nint unmanagedObject = base.UnmanagedObject;
			void* pointer = unmanagedObject.ToPointer();
			GC.KeepAlive(this);
			return (AcMapODContainer*)pointer;
		}

		/// <summary>
		/// Overridden empty and sealed, so disposing or finalizing a Tables wrapper never deletes
		/// the native container, whatever autoDelete was passed.
		/// </summary>
		protected sealed override void DeleteUnmanagedObject()
		{
		}
	}
}
