/*
 * Wraps one native feature class definition, exposing its name, its feature definition file, two
 * write-only flags and its property list. Each member gets the native pointer through GetImpObj
 * and calls the matching Module1 function. Setters and property operations send the returned error
 * code to Interop.CheckFeatureClassError.
 */
using Autodesk.AutoCAD.Runtime;
using System;
using System.Runtime.InteropServices;

namespace Autodesk.Gis.Map.Classification
{
	[Wrapper("AcMapObjClassDefinition")]
	public sealed class FeatureClassDefinition : DisposableWrapper
	{
		public unsafe string Name
		{
			get
			{
				// The char* constructor copies the native name into a managed string; unlike
				// FeatureDefinitionFile, this pointer is not null-checked first.
				string result = new string(Module1.FeatureClassDefinition_GetName(GetImpObj()));
				GC.KeepAlive(this);
				return result;
			}
		}

		public unsafe string FeatureDefinitionFile
		{
			get
			{
				// Interop.CheckNull checks the returned pointer before it is read as a
				// null-terminated string.
				char* ptr = Module1.FeatureClassDefinition_GetFeatureDefinitionFile(GetImpObj());
				Interop.CheckNull(new IntPtr(ptr));
				string result = new string(ptr);
				GC.KeepAlive(this);
				return result;
			}
		}

		/// <summary>
		/// Write-only; the native error code from the write is checked afterwards.
		/// </summary>
		public unsafe bool VisibleInWorkspace
		{
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				Interop.CheckFeatureClassError((int)Module1.FeatureClassDefinition_PutVisibleInWorkspace(GetImpObj(), value));
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// classProperty must not be null; its own native pointer is passed, so the native
		/// definition receives the object behind the wrapper.
		/// </summary>
		public unsafe void AddProperty(FeatureClassProperty classProperty)
		{
			Interop.CheckNull(classProperty);
			AcMapObjClassDefinition* impObj = GetImpObj();
			AcMapObjClassProperty* impObj_ = classProperty.GetImpObj();
			Interop.CheckFeatureClassError((int)Module1.FeatureClassDefinition_AddProperty(impObj, impObj_));
			GC.KeepAlive(this);
		}

		/// <summary>
		/// Returns a new collection whose native array the native call fills; the error code is
		/// checked before the collection is handed back.
		/// </summary>
		public unsafe FeatureClassPropertyCollection GetProperties()
		{
			FeatureClassPropertyCollection featureClassPropertyCollection = new FeatureClassPropertyCollection();
			AcMapObjClassDefinition* impObj = GetImpObj();
			NativePropertyCollection* impObj_ = featureClassPropertyCollection.GetImpObj();
			Interop.CheckFeatureClassError((int)Module1.FeatureClassDefinition_GetProperties(impObj, impObj_));
			GC.KeepAlive(this);
			return featureClassPropertyCollection;
		}

		public unsafe bool LinkedDataMovedToFdo
		{
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				Interop.CheckFeatureClassError((int)Module1.FeatureClassDefinition_PutLinkedDataMovedToFdo(GetImpObj(), value));
				GC.KeepAlive(this);
			}
		}

		private FeatureClassDefinition()
		{
		}

		internal FeatureClassDefinition(nint unmanagedPointer, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
			: base(unmanagedPointer, autoDelete)
		{
		}

		internal unsafe AcMapObjClassDefinition* GetImpObj()
		{
			nint unmanagedObject = base.UnmanagedObject;
			void* pointer = unmanagedObject.ToPointer();
			GC.KeepAlive(this);
			return (AcMapObjClassDefinition*)pointer;
		}
	}
}
