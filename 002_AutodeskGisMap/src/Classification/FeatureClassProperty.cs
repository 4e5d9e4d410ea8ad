/*
 * Wraps one native feature class property: its name, range text, read-only and visible flags, a
 * write-only default value and a range test. Object values are converted to native VARIANTs by
 * Module1.GetNativeVariantForObject, used in one native call, and released with VariantClear. Flag
 * and value writes go through Interop.CheckFeatureClassError.
 */
using Autodesk.AutoCAD.Runtime;
using System;
using System.Runtime.InteropServices;

namespace Autodesk.Gis.Map.Classification
{
	[Wrapper("AcMapObjClassProperty")]
	public sealed class FeatureClassProperty : DisposableWrapper
	{
		public unsafe string Name
		{
			get
			{
				string result = new string(Module1.FeatureClassProperty_GetName(GetImpObj()));
				GC.KeepAlive(this);
				return result;
			}
		}

		public unsafe object DefaultValue
		{
			set
			{
				// Null is rejected before conversion. The VARIANT is cleared before the error code
				// is checked, so a failing write does not skip the release.
				Interop.CheckNull(value);
				tagVARIANT* ptr = Module1.GetNativeVariantForObject(value);
				AcMapObjClass.EErrCode errCode = Module1.FeatureClassProperty_PutDefaultValue(GetImpObj(), ptr);
				Module1.VariantClear(ptr);
				Interop.CheckFeatureClassError((int)errCode);
				GC.KeepAlive(this);
			}
		}

		public unsafe bool ReadOnly
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				bool result = Module1.FeatureClassProperty_GetReadOnly(GetImpObj());
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				Interop.CheckFeatureClassError((int)Module1.FeatureClassProperty_PutReadOnly(GetImpObj(), value));
				GC.KeepAlive(this);
			}
		}

		public unsafe bool Visible
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				bool result = Module1.FeatureClassProperty_GetVisible(GetImpObj());
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				Interop.CheckFeatureClassError((int)Module1.FeatureClassProperty_PutVisible(GetImpObj(), value));
				GC.KeepAlive(this);
			}
		}

		public unsafe string Range
		{
			get
			{
				string result = new string(Module1.FeatureClassProperty_GetRange(GetImpObj()));
				GC.KeepAlive(this);
				return result;
			}
		}

		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool IsInRange(object value)
		{
			// Unlike DefaultValue, value is not null-checked here; the converted VARIANT feeds the
			// native range test and is cleared before the boolean is returned.
			tagVARIANT* ptr = Module1.GetNativeVariantForObject(value);
			bool result = Module1.FeatureClassProperty_IsInRange(GetImpObj(), ptr);
			Module1.VariantClear(ptr);
			GC.KeepAlive(this);
			return result;
		}

		private FeatureClassProperty()
		{
		}

		internal FeatureClassProperty(nint unmanagedPointer, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
			: base(unmanagedPointer, autoDelete)
		{
		}

		internal unsafe AcMapObjClassProperty* GetImpObj()
		{
			nint unmanagedObject = base.UnmanagedObject;
			void* pointer = unmanagedObject.ToPointer();
			GC.KeepAlive(this);
			return (AcMapObjClassProperty*)pointer;
		}
	}
}
