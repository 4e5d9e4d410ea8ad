/*
 * Managed handle on a native object that holds settings for creating an SDF file: file name,
 * spatial context, coordinate system text and XY and Z tolerances. The Create overloads build the
 * native object from nothing, from another CreateSdf or from a drawing Database. Each wraps it
 * with autoDelete set, so the wrapper owns it. Properties pass straight through GetImpObj to the
 * native object and keep no managed copy.
 */
using System;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.FdoEnabler
{
	[Wrapper("AcMapFdoCreateSdf")]
	public sealed class CreateSdf : DisposableWrapper
	{
		internal unsafe AcMapFdoCreateSdf* GetImpObj()
		{
			IntPtr unmanagedObject = base.UnmanagedObject;
			return (AcMapFdoCreateSdf*)unmanagedObject.ToPointer();
		}

		internal CreateSdf(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
			: base(unmanagedObjPtr, autoDelete)
		{
		}

		/// <summary>
		/// The native constructor receives the native pointer of other, so a null other fails with
		/// NullReferenceException at other.GetImpObj().
		/// </summary>
		public unsafe static CreateSdf Create(CreateSdf other)
		{
			AcMapFdoCreateSdf* ptr = (AcMapFdoCreateSdf*)Module1.@new(8u);
			AcMapFdoCreateSdf* ptr2;
			try
			{
				if (ptr != null)
				{
					ptr2 = Module1.FdoCreateSdfConstruct(ptr, other.GetImpObj());
				}
				else
				{
					ptr2 = null;
				}
			}
			catch
			{
				// Frees the raw block when the native constructor throws, so a failed construction
				// does not leak it.
				Module1.delete(ptr);
				throw;
			}
			// A null pointer here means the allocation itself returned null, and this is reported
			// as OutOfMemoryException.
			if (ptr2 == null)
			{
				throw new OutOfMemoryException();
			}
			IntPtr intPtr = new IntPtr(ptr2);
			return new CreateSdf(intPtr, true);
		}

		public unsafe static CreateSdf Create(Database value)
		{
			AcMapFdoCreateSdf* ptr = (AcMapFdoCreateSdf*)Module1.@new(8u);
			AcMapFdoCreateSdf* ptr2;
			try
			{
				if (ptr != null)
				{
					// Passes the Database's own native pointer, so the settings are built from
					// that drawing. A null value throws NullReferenceException here.
					void* ptr3 = value.UnmanagedObject.ToPointer();
					ptr2 = Module1.FdoCreateSdfConstruct(ptr, (AcDbDatabase*)ptr3);
				}
				else
				{
					ptr2 = null;
				}
			}
			catch
			{
				Module1.delete(ptr);
				throw;
			}
			if (ptr2 == null)
			{
				throw new OutOfMemoryException();
			}
			IntPtr intPtr = new IntPtr(ptr2);
			return new CreateSdf(intPtr, true);
		}

		public unsafe static CreateSdf Create()
		{
			AcMapFdoCreateSdf* ptr = (AcMapFdoCreateSdf*)Module1.@new(8u);
			AcMapFdoCreateSdf* ptr2;
			try
			{
				if (ptr != null)
				{
					ptr2 = Module1.FdoCreateSdfConstruct(ptr);
				}
				else
				{
					ptr2 = null;
				}
			}
			catch
			{
				Module1.delete(ptr);
				throw;
			}
			if (ptr2 == null)
			{
				throw new OutOfMemoryException();
			}
			IntPtr intPtr = new IntPtr(ptr2);
			return new CreateSdf(intPtr, true);
		}

		public unsafe string FileName
		{
			get
			{
				// Each string property copies the native wide-character text into a new managed
				// string. A string already returned does not follow later native changes.
				char* ptr = Module1.FdoCreateSdfGetFileName(GetImpObj());
				return new string(ptr);
			}
		}

		public unsafe string SpatialContextName
		{
			get
			{
				char* ptr = Module1.FdoCreateSdfGetSpatialContextName(GetImpObj());
				return new string(ptr);
			}
		}

		public unsafe string SpatialContextDescription
		{
			get
			{
				char* ptr = Module1.FdoCreateSdfGetSpatialContextDescription(GetImpObj());
				return new string(ptr);
			}
		}

		public unsafe string CoordinateSystemWkt
		{
			get
			{
				char* ptr = Module1.FdoCreateSdfGetCoordinateSystemWkt(GetImpObj());
				return new string(ptr);
			}
		}

		public unsafe double XYTolerance
		{
			get
			{
				return Module1.FdoCreateSdfGetXYTolerance(GetImpObj());
			}
			set
			{
				// The managed side makes no range check; the value reaches the native setter
				// unchanged.
				Module1.FdoCreateSdfSetXYTolerance(GetImpObj(), value);
			}
		}

		public unsafe double ZTolerance
		{
			get
			{
				return Module1.FdoCreateSdfGetZTolerance(GetImpObj());
			}
			set
			{
				Module1.FdoCreateSdfSetZTolerance(GetImpObj(), value);
			}
		}

		public unsafe string MapCoordinateSystem
		{
			get
			{
				char* ptr = Module1.FdoCreateSdfGetMapCoordinateSystem(GetImpObj());
				return new string(ptr);
			}
		}

		public unsafe string MapCoordinateSystemDescription
		{
			get
			{
				char* ptr = Module1.FdoCreateSdfGetMapCoordinateSystemDescription(GetImpObj());
				return new string(ptr);
			}
		}
	}
}
