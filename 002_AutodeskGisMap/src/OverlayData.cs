/*
 * Wraps a native topology overlay data object. It reads the object's expression, column name and
 * column type, writes the column type, and copies contents from another instance. Each accessor
 * calls an LISP_Behind.DLL_xDataServ function on the native pointer, then keeps the wrapper alive
 * until that call has returned.
 */
using System;
using System.Security.Permissions;

using Autodesk.Gis.Map.Constants;
using Autodesk.Gis.Map.Extensions;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Interop.Common;


namespace Autodesk.Gis.Map
{
namespace Topology
{
	[WrapperAttribute("AcMapTopoOverlayData")]
	public sealed partial class OverlayData : DisposableWrapper, System.ICloneable
	{
		internal unsafe AcMapTopoOverlayData* GetImpObj()
		{
			IntPtr thisObj = this.UnmanagedObject;
			void* p = thisObj.ToPointer();
			GC.KeepAlive(this);
			return (AcMapTopoOverlayData*)p;
		}

		internal OverlayData(System.IntPtr unmanagedObjPtr, bool autoDelete)
			: base(unmanagedObjPtr, autoDelete)
		{
			//No direct constructor parameters, inherits from DisposableWrapper
		}

		public static OverlayData Create()
		{
			return new OverlayData();
		}

		/// <summary>
		/// Copies value's native contents into this object and returns this, so calls can be
		/// chained. The copy is skipped when value compares equal to this.
		/// </summary>
		public unsafe OverlayData Assign(OverlayData value)
		{
			if (this != value)
			{
				AcMapTopoOverlayData* pTopoOverlayData1 = value.GetImpObj();
				LISP_Behind.DLL_xDataServ.TopoOverlayDataAssign(this.GetImpObj(), pTopoOverlayData1);
			}
			GC.KeepAlive(this);
			return this;
		}

		public unsafe System.String Expression
		{
			get 
			{
				// Builds a new managed string from the native one, so the result does not follow
				// later native changes.
				System.String ret = new String(LISP_Behind.DLL_xDataServ.TopoOverlayDataExpression(this.GetImpObj()));
				GC.KeepAlive(this);
				return ret;
			}
		}

		public unsafe System.String ColumnName
		{
			get 
			{
				System.String ret = new String(LISP_Behind.DLL_xDataServ.TopoOverlayDataColumnName(this.GetImpObj()));
				GC.KeepAlive(this);
				return ret;
			}
		}
		public unsafe Autodesk.Gis.Map.Constants.DataType ColumnType
    	{
			get
    		{
				// The getter and setter cast between DataType and EDataType by number, so both
				// enums must list the same values. The setter's status goes through
				// Interop.CheckMapError.
				Autodesk.AutoCAD.Interop.Common.EDataType eDataType = LISP_Behind.DLL_xDataServ.TopoOverlayDataColumnType(this.GetImpObj());
				GC.KeepAlive(this);
				return (Autodesk.Gis.Map.Constants.DataType)eDataType;
			}
     		set
    		{
				Interop.CheckMapError(LISP_Behind.DLL_xDataServ.TopoOverlayDataSetColumnType(this.GetImpObj(), (Autodesk.AutoCAD.Interop.Common.EDataType)value));
				GC.KeepAlive(this);
			}
		}
	}
}
}
