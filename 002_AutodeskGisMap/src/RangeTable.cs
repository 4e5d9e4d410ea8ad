/*
 * Three thin wrappers, for native range lines, range tables and a range library. Each stores its
 * native pointer in DisposableWrapper and exposes it typed through GetImpObj, which keeps the
 * wrapper alive while the pointer is read. Only RangeLibrary overrides DeleteUnmanagedObject, with
 * an empty body. RangeLine and RangeTable keep the base class's deletion behaviour.
 */
using System;
using System.Security.Permissions;

using Autodesk.Gis.Map.Constants;
using Autodesk.Gis.Map.Extensions;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Interop.Common;


namespace Autodesk.Gis.Map
{
namespace Project
{
	[WrapperAttribute("AcMapRangeLine")]
	public sealed class RangeLine : DisposableWrapper
	{
		internal unsafe AcMapRangeLine* GetImpObj()
		{
			IntPtr impObj = this.UnmanagedObject;
			void* p = impObj.ToPointer();
			GC.KeepAlive(this);
			return (AcMapRangeLine*)p;
		}

		internal RangeLine(IntPtr unmgdObj, bool autoDelete) : base(unmgdObj, autoDelete)
		{
			//No direct constructor parameters, inherits from DisposableWrapper
		}
	}

	[WrapperAttribute("AcMapRangeTable")]
	public sealed class RangeTable : DisposableWrapper
	{
		internal unsafe AcMapRangeTable* GetImpObj()
		{
			IntPtr impObj = this.UnmanagedObject;
			void* p = impObj.ToPointer();
			GC.KeepAlive(this);
			return (AcMapRangeTable*)p;
		}

		internal RangeTable(IntPtr unmgdObj, bool autoDelete) : base(unmgdObj, autoDelete)
		{
			//No direct constructor parameters, inherits from DisposableWrapper
		}
	}

	[WrapperAttribute("AcMapRangeLibrary")]
	public sealed class RangeLibrary : DisposableWrapper
	{
		internal unsafe AcMapRangeLibrary* GetImpObj()
		{
			IntPtr impObj = this.UnmanagedObject;
			void* p = impObj.ToPointer();
			GC.KeepAlive(this);
			return (AcMapRangeLibrary*)p;
		}

		internal RangeLibrary(IntPtr unmgdObj, bool autoDelete) : base(unmgdObj, autoDelete)
		{
			//No direct constructor parameters, inherits from DisposableWrapper
		}

		/// <summary>
		/// Left empty, so disposal leaves the native range library in place whatever autoDelete
		/// was.
		/// </summary>
		protected override sealed void DeleteUnmanagedObject()
		{
			// do nothing
		}
	}
}
}
