/*
 * Wraps one native object data record. Each member fetches the native pointer through GetImpObj
 * and calls the matching Module1 function. It then calls GC.KeepAlive so the wrapper cannot be
 * collected and finalized while the native call is still running. Project wraps the returned
 * native project pointer in a ProjectModel.
 */
using System;
using Autodesk.AutoCAD.Runtime;

using Autodesk.Gis.Map.Project;
using Autodesk.Gis.Map.ObjectData;
using Autodesk.Gis.Map.Enumerations;
using Autodesk.Gis.Map.Utilities;
using Autodesk.AutoCAD.Geometry;
using Autodesk.AutoCAD.Colors;
using Autodesk.AutoCAD.Interop;
using Autodesk.AutoCAD.Interop.Common;
using System.Runtime.InteropServices;

namespace Autodesk.Gis.Map.ObjectData
{
	[Wrapper("AcMapODTableRecord")]

	public sealed partial class Record : DisposableWrapper
	{
		internal unsafe AcMapODTableRecord* GetImpObj()
		{
			IntPtr ptr = this.UnmanagedObject;
			void* ptrPtr = ptr.ToPointer();
			GC.KeepAlive(this);
			return (AcMapODTableRecord*)ptrPtr;
		}

	internal Record(IntPtr unmanagedPtr, [MarshalAs(UnmanagedType.U1)]bool autoDel):base(unmanagedPtr, autoDel)
		{
		}
		
		public unsafe Autodesk.Gis.Map.Project.ProjectModel  Project
		{
			get {
				// The native call returns a raw project pointer, and ProjectModel.Create turns it
				// into the managed object handed back.
				AcMapProject* tmpRetVal = Module1.RecordGetProject(this.GetImpObj());
				ProjectModel __retObj1 = Autodesk.Gis.Map.Project.ProjectModel.Create((IntPtr) tmpRetVal);
				GC.KeepAlive(this);
				return __retObj1;
			
			}
			set {
				// A null value throws NullReferenceException at value.GetImpObj() before any
				// native call is made.
				Module1.RecordSetProject(this.GetImpObj(), value.GetImpObj());
				GC.KeepAlive(this);
			}
		}
		
		public Record Clone()
		{
			return new Record(this);
		}
		
		public static Record Create()
		{
			return new Record();
		}
		
		public unsafe int Count
		{
			get {
				int res = Module1.RecordGetCount(this.GetImpObj());
				GC.KeepAlive(this);
				return res;
			}
		}
		
		public unsafe void Init()
		{
			Module1.RecordInit(this.GetImpObj());
			GC.KeepAlive(this);
		}
	}
}
