/*
 * Wraps a native classification manager so managed code can manage the current feature definition
 * file, list and change how drawing entities are classified, audit them, and subscribe to schema
 * change notifications. Each operation fetches the native pointer through GetImpObj and passes it,
 * along with the native arrays behind any ObjectIdCollection arguments, to a Module1 function. The
 * result goes to Interop.CheckFeatureClassError or Interop.CheckBool. The six events share reactor
 * registration through ObjClassReactorAddRef and ObjClassReactorRelease, called as each event
 * gains its first handler or loses its last. The internal Fire methods deliver notifications to
 * the stored delegates. Dispose splits disposal into a managed path and an unmanaged path.
 */
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using System;
using System.Runtime.InteropServices;

namespace Autodesk.Gis.Map.Classification
{
	[Wrapper("AcMapClassificationManager")]
	public partial class ClassificationManager : DisposableWrapper
	{
		private unsafe CObjClassReactorImpl* m_ObjClassReactor;

		/// <summary>
		/// Handler fields for the six events; each stays null until its event gets a handler, and
		/// that null test is what drives the reactor reference calls in the accessors.
		/// </summary>
		private FeatureDefinitionFileAttachedEventHandler m_FeatureDefinitionFileAttached;

		private FeatureDefinitionFileModifiedEventHandler m_FeatureDefinitionFileModified;

		private FeatureClassDefinitionCreatedEventHandler m_FeatureClassDefinitionCreated;

		private FeatureClassDefinitionDeletedEventHandler m_FeatureClassDefinitionDeleted;

		private FeatureClassDefinitionModifiedEventHandler m_FeatureClassDefinitionModified;

		private FeatureClassDefinitionRenamedEventHandler m_FeatureClassDefinitionRenamed;

		/// <summary>
		/// Only a disposal with disposing true while the base does not yet report IsDisposed
		/// reaches DisposeInternal(true); later calls do nothing here.
		/// </summary>
		private void DisposeManaged()
		{
			if (!base.IsDisposed)
			{
				DisposeInternal(true);
			}
		}

		/// <summary>
		/// Unlike DisposeManaged, this calls DisposeInternal(false) with no IsDisposed check.
		/// </summary>
		private void DisposeUnmanaged()
		{
			DisposeInternal(false);
		}

		/// <summary>
		/// Turns the base UnmanagedObject handle into the typed pointer that every member passes to
		/// Module1; KeepAlive holds this wrapper reachable until the handle has been read.
		/// </summary>
		internal unsafe AcMapClassificationManager* GetImpObj()
		{
			nint unmanagedObject = base.UnmanagedObject;
			void* pointer = unmanagedObject.ToPointer();
			GC.KeepAlive(this);
			return (AcMapClassificationManager*)pointer;
		}

		protected ClassificationManager()
		{
		}

		/// <summary>
		/// Adopts an existing native object; autoDelete is handed to the base, which uses it to
		/// decide whether the wrapper deletes that object.
		/// </summary>
		internal ClassificationManager(nint unmgdObj, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
			: base(unmgdObj, autoDelete)
		{
		}

		/// <summary>
		/// Static helper that hands a raw native pointer straight to Module1, with no wrapper
		/// instance needed.
		/// </summary>
		internal static void Remove(nint unmgdObj)
		{
			Module1.AcMapClassificationManager_Remove(unmgdObj);
		}

		public unsafe bool CanCurrentUserAlterSchema
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				// The answer is read from the native manager on every access; nothing is cached.
				bool result = Module1.ClassificationManager_CanCurrentUserAlterSchema(GetImpObj());
				GC.KeepAlive(this);
				return result;
			}
		}

		public unsafe void DetachCurrentFeatureDefinitionFile()
		{
			// The native result is an error code, cast to int and checked by
			// Interop.CheckFeatureClassError; the KeepAlive after the call keeps this wrapper from
			// being finalized while the native call runs, and Save and Reload follow the same
			// steps.
			Interop.CheckFeatureClassError((int)Module1.ClassificationManager_DetachCurrentFeatureDefinitionFile(GetImpObj()));
			GC.KeepAlive(this);
		}

		public unsafe void SaveCurrentFeatureDefinitionFile()
		{
			Interop.CheckFeatureClassError((int)Module1.ClassificationManager_SaveCurrentFeatureDefinitionFile(GetImpObj()));
			GC.KeepAlive(this);
		}

		public unsafe void ReloadCurrentFeatureDefinitionFile()
		{
			Interop.CheckFeatureClassError((int)Module1.ClassificationManager_ReloadCurrentFeatureDefinitionFile(GetImpObj()));
			GC.KeepAlive(this);
		}

		/// <summary>
		/// Creates an empty ObjectIdCollection and lets the native manager fill its array in place.
		/// The collection is returned after Interop.CheckBool has checked the native boolean
		/// result. GetUnclassifiedEntities and GetUndefinedEntities follow the same steps.
		/// </summary>
		public unsafe ObjectIdCollection GetClassifiedEntities()
		{
			ObjectIdCollection objectIdCollection = new ObjectIdCollection();
			AcMapClassificationManager* impObj = GetImpObj();
			// The cast to DisposableWrapper reaches the collection's native array, which is what
			// the native call writes into.
			void* value = ((DisposableWrapper)objectIdCollection).UnmanagedObject.ToPointer();
			Interop.CheckBool(Module1.ClassificationManager_GetClassifiedEntities(impObj, (NativeObjectIdArray*)value));
			GC.KeepAlive(this);
			return objectIdCollection;
		}

		public unsafe ObjectIdCollection GetUnclassifiedEntities()
		{
			ObjectIdCollection objectIdCollection = new ObjectIdCollection();
			AcMapClassificationManager* impObj = GetImpObj();
			void* value = ((DisposableWrapper)objectIdCollection).UnmanagedObject.ToPointer();
			Interop.CheckBool(Module1.ClassificationManager_GetUnclassifiedEntities(impObj, (NativeObjectIdArray*)value));
			GC.KeepAlive(this);
			return objectIdCollection;
		}

		public unsafe ObjectIdCollection GetUndefinedEntities()
		{
			ObjectIdCollection objectIdCollection = new ObjectIdCollection();
			AcMapClassificationManager* impObj = GetImpObj();
			void* value = ((DisposableWrapper)objectIdCollection).UnmanagedObject.ToPointer();
			Interop.CheckBool(Module1.ClassificationManager_GetUndefinedEntities(impObj, (NativeObjectIdArray*)value));
			GC.KeepAlive(this);
			return objectIdCollection;
		}

		/// <summary>
		/// alreadyUnclassifiedIds is optional: when it is null, a null native array pointer is
		/// passed. entityIds is not checked, so a null argument throws NullReferenceException when
		/// its UnmanagedObject is read, before any native call.
		/// </summary>
		public unsafe void Unclassify(ObjectIdCollection alreadyUnclassifiedIds, ObjectIdCollection entityIds)
		{
			NativeObjectIdArray* impObj_ = null;
			if (null != alreadyUnclassifiedIds)
			{
				nint unmanagedObject = ((DisposableWrapper)alreadyUnclassifiedIds).UnmanagedObject;
				impObj_ = (NativeObjectIdArray*)unmanagedObject.ToPointer();
			}
			AcMapClassificationManager* impObj = GetImpObj();
			nint unmanagedObject2 = ((DisposableWrapper)entityIds).UnmanagedObject;
			void* value = unmanagedObject2.ToPointer();
			Interop.CheckFeatureClassError((int)Module1.ClassificationManager_Unclassify(impObj, impObj_, (NativeObjectIdArray*)value));
			GC.KeepAlive(this);
		}

		/// <summary>
		/// Same pattern as Unclassify: alreadyClearedIds may be null and becomes a null native
		/// pointer, while entityIds must be a live collection.
		/// </summary>
		public unsafe void ClearAllTags(ObjectIdCollection alreadyClearedIds, ObjectIdCollection entityIds)
		{
			NativeObjectIdArray* impObj_ = null;
			if (null != alreadyClearedIds)
			{
				nint unmanagedObject = ((DisposableWrapper)alreadyClearedIds).UnmanagedObject;
				impObj_ = (NativeObjectIdArray*)unmanagedObject.ToPointer();
			}
			AcMapClassificationManager* impObj = GetImpObj();
			nint unmanagedObject2 = ((DisposableWrapper)entityIds).UnmanagedObject;
			void* value = unmanagedObject2.ToPointer();
			Interop.CheckFeatureClassError((int)Module1.ClassificationManager_ClearAllTags(impObj, impObj_, (NativeObjectIdArray*)value));
			GC.KeepAlive(this);
		}

		/// <summary>
		/// Only entityIds is required, and Interop.CheckNull checks it first. Each of the three
		/// result collections may be null and is then passed as a null pointer. The two fix flags
		/// go to the native audit unchanged.
		/// </summary>
		public unsafe void Audit(ObjectIdCollection outOfRangEntityIds, ObjectIdCollection missingPropertyEntityIds, ObjectIdCollection notClassifiedEntityIds, ObjectIdCollection entityIds, [MarshalAs(UnmanagedType.U1)] bool fixOutOfRange, [MarshalAs(UnmanagedType.U1)] bool fixMissingProperties)
		{
			Interop.CheckNull(entityIds);
			NativeObjectIdArray* impObj_ = null;
			NativeObjectIdArray* impObj_2 = null;
			NativeObjectIdArray* impObj_3 = null;
			if (null != outOfRangEntityIds)
			{
				nint unmanagedObject = ((DisposableWrapper)outOfRangEntityIds).UnmanagedObject;
				impObj_ = (NativeObjectIdArray*)unmanagedObject.ToPointer();
			}
			if (null != missingPropertyEntityIds)
			{
				nint unmanagedObject2 = ((DisposableWrapper)missingPropertyEntityIds).UnmanagedObject;
				// The local names do not follow the parameter order: impObj_3 holds
				// missingPropertyEntityIds and impObj_2 holds notClassifiedEntityIds. The call
				// below passes impObj_, impObj_3, impObj_2, so the native order is out of range,
				// missing property, not classified, then entityIds; keep this pairing if the
				// locals are renamed.
				impObj_3 = (NativeObjectIdArray*)unmanagedObject2.ToPointer();
			}
			if (null != notClassifiedEntityIds)
			{
				nint unmanagedObject3 = ((DisposableWrapper)notClassifiedEntityIds).UnmanagedObject;
				impObj_2 = (NativeObjectIdArray*)unmanagedObject3.ToPointer();
			}
			nint unmanagedObject4 = ((DisposableWrapper)entityIds).UnmanagedObject;
			NativeObjectIdArray* impObj_4 = (NativeObjectIdArray*)unmanagedObject4.ToPointer();
			Interop.CheckFeatureClassError((int)Module1.ClassificationManager_Audit(GetImpObj(), impObj_, impObj_3, impObj_2, impObj_4, fixOutOfRange, fixMissingProperties));
			GC.KeepAlive(this);
		}

		/// <summary>
		/// Each event passes its own power-of-two value (1, 2, 4, 8, 16, 32 across the six events)
		/// to the reactor calls. add calls ObjClassReactorAddRef only while the field is still
		/// null, before combining. remove calls ObjClassReactorRelease once the field is null again
		/// after the handler is taken out.
		/// </summary>
		public event FeatureDefinitionFileAttachedEventHandler FeatureDefinitionFileAttached
		{
			add
			{
				if (m_FeatureDefinitionFileAttached == null)
				{
					ObjClassReactorAddRef(1);
				}
				m_FeatureDefinitionFileAttached += value;
				GC.KeepAlive(this);
			}
			remove
			{
				// Removing before the null test lets Release follow the removal of the last
				// handler.
				m_FeatureDefinitionFileAttached -= value;
				if (m_FeatureDefinitionFileAttached == null)
				{
					ObjClassReactorRelease(1);
				}
			}
		}

		public event FeatureDefinitionFileModifiedEventHandler FeatureDefinitionFileModified
		{
			add
			{
				if (m_FeatureDefinitionFileModified == null)
				{
					ObjClassReactorAddRef(2);
				}
				m_FeatureDefinitionFileModified += value;
				GC.KeepAlive(this);
			}
			remove
			{
				m_FeatureDefinitionFileModified -= value;
				if (m_FeatureDefinitionFileModified == null)
				{
					ObjClassReactorRelease(2);
				}
			}
		}

		public event FeatureClassDefinitionCreatedEventHandler FeatureClassDefinitionCreated
		{
			add
			{
				if (m_FeatureClassDefinitionCreated == null)
				{
					ObjClassReactorAddRef(4);
				}
				m_FeatureClassDefinitionCreated += value;
				GC.KeepAlive(this);
			}
			remove
			{
				m_FeatureClassDefinitionCreated -= value;
				if (m_FeatureClassDefinitionCreated == null)
				{
					ObjClassReactorRelease(4);
				}
			}
		}

		public event FeatureClassDefinitionDeletedEventHandler FeatureClassDefinitionDeleted
		{
			add
			{
				if (m_FeatureClassDefinitionDeleted == null)
				{
					ObjClassReactorAddRef(8);
				}
				m_FeatureClassDefinitionDeleted += value;
				GC.KeepAlive(this);
			}
			remove
			{
				m_FeatureClassDefinitionDeleted -= value;
				if (m_FeatureClassDefinitionDeleted == null)
				{
					ObjClassReactorRelease(8);
				}
			}
		}

		public event FeatureClassDefinitionModifiedEventHandler FeatureClassDefinitionModified
		{
			add
			{
				if (m_FeatureClassDefinitionModified == null)
				{
					ObjClassReactorAddRef(16);
				}
				m_FeatureClassDefinitionModified += value;
				GC.KeepAlive(this);
			}
			remove
			{
				m_FeatureClassDefinitionModified -= value;
				if (m_FeatureClassDefinitionModified == null)
				{
					ObjClassReactorRelease(16);
				}
			}
		}

		public event FeatureClassDefinitionRenamedEventHandler FeatureClassDefinitionRenamed
		{
			add
			{
				if (m_FeatureClassDefinitionRenamed == null)
				{
					ObjClassReactorAddRef(32);
				}
				m_FeatureClassDefinitionRenamed += value;
				GC.KeepAlive(this);
			}
			remove
			{
				m_FeatureClassDefinitionRenamed -= value;
				if (m_FeatureClassDefinitionRenamed == null)
				{
					ObjClassReactorRelease(32);
				}
			}
		}

		/// <summary>
		/// Invokes the stored delegate with this manager as sender and does nothing when no handler
		/// is attached; the other five Fire methods do the same for their own events.
		/// </summary>
		internal void FireFeatureDefinitionFileAttached(FeatureDefinitionFileAttachedEventArgs e)
		{
			if (m_FeatureDefinitionFileAttached != null)
			{
				m_FeatureDefinitionFileAttached(this, e);
			}
		}

		internal void FireFeatureDefinitionFileModified(FeatureDefinitionFileModifiedEventArgs e)
		{
			if (m_FeatureDefinitionFileModified != null)
			{
				m_FeatureDefinitionFileModified(this, e);
			}
		}

		internal void FireFeatureClassDefinitionCreated(FeatureClassDefinitionCreatedEventArgs e)
		{
			if (m_FeatureClassDefinitionCreated != null)
			{
				m_FeatureClassDefinitionCreated(this, e);
			}
		}

		internal void FireFeatureClassDefinitionDeleted(FeatureClassDefinitionDeletedEventArgs e)
		{
			if (m_FeatureClassDefinitionDeleted != null)
			{
				m_FeatureClassDefinitionDeleted(this, e);
			}
		}

		internal void FireFeatureClassDefinitionModified(FeatureClassDefinitionModifiedEventArgs e)
		{
			if (m_FeatureClassDefinitionModified != null)
			{
				m_FeatureClassDefinitionModified(this, e);
			}
		}

		internal void FireFeatureClassDefinitionRenamed(FeatureClassDefinitionRenamedEventArgs e)
		{
			if (m_FeatureClassDefinitionRenamed != null)
			{
				m_FeatureClassDefinitionRenamed(this, e);
			}
		}

		/// <summary>
		/// Both branches run the base Dispose in a finally block, so the base cleanup with the same
		/// disposing flag still happens if DisposeManaged or DisposeUnmanaged throws.
		/// </summary>
		protected override void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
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
	}
}
