/*
 * Wraps a native Map drawing set. The constructor builds two AttachedDrawings views over it, and
 * nine events report attach, detach, activation and settings changes. Each event accessor calls
 * DrawingSetReactorAddRef for its event kind when the first handler arrives, and
 * DrawingSetReactorRelease when the last one leaves, so reactor interest for a kind is held only
 * while that event has handlers. The internal Fire methods raise the events. The two "to be"
 * events merge the handlers' veto flags back into the shared arguments. Neither DrawingSet nor
 * SaveSet deletes its native object in DeleteUnmanagedObject.
 */
using System;
using System.Security.Permissions;

using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Interop.Common;

namespace Autodesk.Gis.Map
{
namespace Project
{
	[WrapperAttribute("AcMapDrawingSet")]
	public sealed partial class DrawingSet : Autodesk.AutoCAD.Runtime.DisposableWrapper
	{
		/// <summary>
		/// View returned by AllAttachedDrawings. It is built with false as its second argument,
		/// while directAttachedDrawings gets true. Both are created in the constructor.
		/// </summary>
		private AttachedDrawings attachedDrawings;
		private AttachedDrawings directAttachedDrawings;

		/// <summary>
		/// Invocation list behind DrawingToBeAttached, where null means no handlers. The accessors
		/// use the change from null to non-null and back to add and release reactor interest, and
		/// each of the other m_Drawing* fields works the same way for its own event.
		/// </summary>
		private DrawingToBeAttachedEventHandler m_DrawingToBeAttached;
		private DrawingAttachCancelledEventHandler m_DrawingAttachCancelled;
		private DrawingAttachedEventHandler m_DrawingAttached;
		private DrawingDetachedEventHandler m_DrawingDetached;
		private DrawingToBeActivatedEventHandler m_DrawingToBeActivated;
		private DrawingActivationCancelledEventHandler m_DrawingActivationCancelled;
		private DrawingActivatedEventHandler m_DrawingActivated;
		private DrawingDeactivatedEventHandler m_DrawingDeactivated;
		private DrawingSettingsModifiedEventHandler m_DrawingSettingsModified;
		/// <summary>
		/// Native reactor pointer, set to null by the constructor.
		/// </summary>
		unsafe private CDrawingSetReactorImpl* m_DrawingSetReactor;

		/// <summary>
		/// Returns the wrapped native pointer typed as AcMapDrawingSet. GC.KeepAlive keeps the
		/// wrapper reachable until the pointer has been read, so its finalizer cannot run in
		/// between.
		/// </summary>
		internal unsafe AcMapDrawingSet* GetImpObj()
		{
			IntPtr impObj = base.UnmanagedObject;
			void* p = impObj.ToPointer();
			GC.KeepAlive(this);
			return (AcMapDrawingSet*)p;
		}
		/// <summary>
		/// autoDelete is handed to the base wrapper unchanged.
		/// </summary>
		internal unsafe DrawingSet(IntPtr unmgdObj, bool autoDelete) : base(unmgdObj, autoDelete)
		{
			m_DrawingSetReactor = null;
			bool success = false;
			
			try
			{
				// If either AttachedDrawings constructor throws, success stays false. The finally
				// block then disposes the partly built wrapper through the base class before the
				// exception leaves the constructor.
				this.attachedDrawings = new AttachedDrawings(this, false);
				this.directAttachedDrawings = new AttachedDrawings(this, true);
				success = true;
			}
			finally
			{
				if (success == false)
					base.Dispose(true);
			}
		}

		/// <summary>
		/// Skips DisposeInternal when the base already reports the wrapper as disposed, so a second
		/// Dispose call does not repeat the managed cleanup.
		/// </summary>
		private void DisposeManaged()
		{
			if (IsDisposed == false)
				DisposeInternal(true);
		}

		
		/// <summary>
		/// Finalizer path. It calls DisposeInternal(false) without the IsDisposed check.
		/// </summary>
		private void DisposeUnmanaged()
		{
			DisposeInternal(false);
		}

		/// <summary>
		/// The empty override means this wrapper's own delete step leaves the native drawing set in
		/// place, even when autoDelete was true.
		/// </summary>
		protected override sealed void DeleteUnmanagedObject()
		{
			// do nothing
		}

		///<summary>
		///Gets all the attached drawings.
		///</summary>
		public AttachedDrawings AllAttachedDrawings
		{
			get{return this.attachedDrawings;}
		}

		///<summary>
		///Gets the directly attached drawings.
		///</summary>
		public AttachedDrawings DirectAttachedDrawings
		{
			get{return this.directAttachedDrawings;}
		}


		///<summary>DrawingToBeAttached Event handler.</summary>
		public event DrawingToBeAttachedEventHandler DrawingToBeAttached
		{
			add
			{
				// The null check comes before Combine, so reactor interest for
				// kDrawingToBeAttached is added once, on the first subscription. Later
				// subscriptions only grow the list.
				if (m_DrawingToBeAttached == null)
					this.DrawingSetReactorAddRef(CDrawingSetEvents.kDrawingToBeAttached);

				// Delegate.Combine with a null list returns value itself, so after the first add
				// the field holds exactly that handler.
				m_DrawingToBeAttached = (DrawingToBeAttachedEventHandler)System.Delegate.Combine(m_DrawingToBeAttached, value);

				GC.KeepAlive(this);
			}
			 remove
			{
				// Delegate.Remove returns null when the removed handler was the last one. That is
				// the cue to release the reactor interest that add took for this event kind.
				System.Delegate d = System.Delegate.Remove(m_DrawingToBeAttached, value);
				m_DrawingToBeAttached = (DrawingToBeAttachedEventHandler)d;
				if (d == null)
					this.DrawingSetReactorRelease(CDrawingSetEvents.kDrawingToBeAttached);
			}
		}

		///<summary>DrawingAttachCancelled Event handler.</summary>
		public event DrawingAttachCancelledEventHandler DrawingAttachCancelled
		{
			add
			{
				if (m_DrawingAttachCancelled == null)
					this.DrawingSetReactorAddRef(CDrawingSetEvents.kDrawingAttachCancelled);

				m_DrawingAttachCancelled = (DrawingAttachCancelledEventHandler)System.Delegate.Combine(m_DrawingAttachCancelled, value);

				GC.KeepAlive(this);
			}
			 remove
			{
				System.Delegate d = System.Delegate.Remove(m_DrawingAttachCancelled, value);
				m_DrawingAttachCancelled = (DrawingAttachCancelledEventHandler)d;
				if (d == null)
					this.DrawingSetReactorRelease(CDrawingSetEvents.kDrawingAttachCancelled);
			}
		}

		///<summary>DrawingAttached Event handler.</summary>
		public event DrawingAttachedEventHandler DrawingAttached
		{
			add
			{
				// Same first-subscriber rule as DrawingToBeAttached, for kDrawingAttached.
				if (m_DrawingAttached == null)
					this.DrawingSetReactorAddRef(CDrawingSetEvents.kDrawingAttached);

				m_DrawingAttached = (DrawingAttachedEventHandler)System.Delegate.Combine(m_DrawingAttached, value);

				GC.KeepAlive(this);
			}
			 remove
			{
				System.Delegate d = System.Delegate.Remove(m_DrawingAttached, value);
				m_DrawingAttached = (DrawingAttachedEventHandler)d;
				if (d == null)
					this.DrawingSetReactorRelease(CDrawingSetEvents.kDrawingAttached);
			}
		}

		///<summary>DrawingDetached Event handler.</summary>
		public event DrawingDetachedEventHandler DrawingDetached
		{
			add
			{
				if (m_DrawingDetached == null)
					this.DrawingSetReactorAddRef(CDrawingSetEvents.kDrawingDetached);

				m_DrawingDetached = (DrawingDetachedEventHandler)System.Delegate.Combine(m_DrawingDetached, value);

				GC.KeepAlive(this);
			}
			 remove
			{
				System.Delegate d = System.Delegate.Remove(m_DrawingDetached, value);
				m_DrawingDetached = (DrawingDetachedEventHandler)d;
				if (d == null)
					this.DrawingSetReactorRelease(CDrawingSetEvents.kDrawingDetached);
			}
		}

		///<summary>DrawingToBeActivated Event handler.</summary>
		public event DrawingToBeActivatedEventHandler DrawingToBeActivated
		{
			add
			{
				if (m_DrawingToBeActivated == null)
					this.DrawingSetReactorAddRef(CDrawingSetEvents.kDrawingToBeActivated);

				m_DrawingToBeActivated = (DrawingToBeActivatedEventHandler)System.Delegate.Combine(m_DrawingToBeActivated, value);

				GC.KeepAlive(this);
			}
			 remove
			{
				System.Delegate d = System.Delegate.Remove(m_DrawingToBeActivated, value);
				m_DrawingToBeActivated = (DrawingToBeActivatedEventHandler)d;
				if (d == null)
					this.DrawingSetReactorRelease(CDrawingSetEvents.kDrawingToBeActivated);
			}
		}

		///<summary>DrawingActivationCancelled Event handler.</summary>
		public event DrawingActivationCancelledEventHandler DrawingActivationCancelled
		{
			add
			{
				if (m_DrawingActivationCancelled == null)
					this.DrawingSetReactorAddRef(CDrawingSetEvents.kDrawingActivationCancelled);

				m_DrawingActivationCancelled = (DrawingActivationCancelledEventHandler)System.Delegate.Combine(m_DrawingActivationCancelled, value);
				GC.KeepAlive(this);
			}
			 remove
			{
				System.Delegate d = System.Delegate.Remove(m_DrawingActivationCancelled, value);
				m_DrawingActivationCancelled = (DrawingActivationCancelledEventHandler)d;
				if (d == null)
					this.DrawingSetReactorRelease(CDrawingSetEvents.kDrawingActivationCancelled);
			}
		}

		///<summary>DrawingActivated Event handler.</summary>
		public event DrawingActivatedEventHandler DrawingActivated
		{
			add
			{
				if (m_DrawingActivated == null)
					this.DrawingSetReactorAddRef(CDrawingSetEvents.kDrawingActivated);

				m_DrawingActivated = (DrawingActivatedEventHandler)System.Delegate.Combine(m_DrawingActivated, value);

				GC.KeepAlive(this);
			}
			 remove
			{
				Delegate d = Delegate.Remove(m_DrawingActivated, value);
				m_DrawingActivated = (DrawingActivatedEventHandler)d;
				if (d == null)
					this.DrawingSetReactorRelease(CDrawingSetEvents.kDrawingActivated);
			}
		}

		///<summary>DrawingDeactivated Event handler.</summary>
		public event DrawingDeactivatedEventHandler DrawingDeactivated
		{
			add
			{
				if (m_DrawingDeactivated == null)
					this.DrawingSetReactorAddRef(CDrawingSetEvents.kDrawingDeactivated);

				m_DrawingDeactivated = (DrawingDeactivatedEventHandler)System.Delegate.Combine(m_DrawingDeactivated, value);

				GC.KeepAlive(this);
			}
			 remove
			{
				System.Delegate d = Delegate.Remove(m_DrawingDeactivated, value);
				m_DrawingDeactivated = (DrawingDeactivatedEventHandler)d;
				if (d == null)
					this.DrawingSetReactorRelease(CDrawingSetEvents.kDrawingDeactivated);
			}
		}

		///<summary>DrawingSettingsModified Event handler.</summary>
		public event DrawingSettingsModifiedEventHandler DrawingSettingsModified
		{
			add
			{
				// Same first-subscriber rule, for kDrawingSettingsModified.
				if (m_DrawingSettingsModified == null)
					this.DrawingSetReactorAddRef(CDrawingSetEvents.kDrawingSettingsModified);

				m_DrawingSettingsModified = (DrawingSettingsModifiedEventHandler)System.Delegate.Combine(m_DrawingSettingsModified, value);

				GC.KeepAlive(this);
			}
			 remove
			{
				System.Delegate d = Delegate.Remove(m_DrawingSettingsModified, value);
				m_DrawingSettingsModified = (DrawingSettingsModifiedEventHandler)d;
				if (d == null)
					this.DrawingSetReactorRelease(CDrawingSetEvents.kDrawingSettingsModified);
			}
		}

		///<summary>
		///The event that signals us it is ok to start the DrawingToBeAttached operation.
		///The event is call prior to the attaching of a drawing.
		///A handler that sets ContinueAttach to false prevents the attaching.
		///</summary>
		///<param name="e">Inherited</param>
		internal void FireDrawingToBeAttached(DrawingToBeAttachedEventArgs e)
		{
			if (m_DrawingToBeAttached != null)
			{
				// Handlers are called one at a time, not through the multicast delegate, so the
				// flag can be read after each one. Every handler still runs, even after an earlier
				// one has vetoed.
				Delegate[] theDelegates = m_DrawingToBeAttached.GetInvocationList();
				bool bContinue = true;
				for (int i = 0; i < theDelegates.Length; i++)
				{
					((DrawingToBeAttachedEventHandler)theDelegates[i])(this, e);
					// ANDs each handler's view of e.ContinueAttach. Example: with three handlers,
					// the second sets it to false and the third sets it back to true. bContinue is
					// then true, then false, then stays false, so a single veto stops the attach.
					bContinue = (e.ContinueAttach && bContinue);
				}
				// Written back only when there are handlers. With none, e.ContinueAttach keeps
				// whatever the caller put in.
				e.ContinueAttach = bContinue;
			}

			GC.KeepAlive(this);
		}

		///<summary>
		///The event that signals us that the DrawingToBeAttached operation was 
		///cancelled by some reactor.
		///</summary>
		///<param name="e">Inherited</param>
		internal void FireDrawingAttachCancelled(DrawingAttachCancelledEventArgs e)
		{
			// Raised through the multicast delegate directly, so a handler that throws stops the
			// rest of the list from running.
			if (m_DrawingAttachCancelled != null)
				m_DrawingAttachCancelled(this, e);
		}
		
		///<summary>
		///The event that signals us that the DrawingToBeAttached operation is finished.
		///</summary>
		///<param name="e">Inherited</param>
		internal void FireDrawingAttached(DrawingAttachedEventArgs e)
		{
			if (m_DrawingAttached != null)
				m_DrawingAttached(this, e);
		}
		
		///<summary>
		///The event that signals us that a drawing was detached.
		///</summary>
		///<param name="e">Inherited</param>
		internal void FireDrawingDetached(DrawingDetachedEventArgs e)
		{
			if (m_DrawingDetached != null)
				m_DrawingDetached(this, e);
		}
		
		///<summary>
		///The event that signals us it is ok to start the DrawingToBeActivated operation.
		///A handler that sets ContinueActivate to false prevents the activation.
		///</summary>
		///<param name="e">Inherited</param>
		internal void FireDrawingToBeActivated(DrawingToBeActivatedEventArgs e)
		{
			if (m_DrawingToBeActivated != null)
			{
				// Same veto merge as FireDrawingToBeAttached, applied to ContinueActivate. The
				// activation goes ahead only if the flag was still true after every handler.
				Delegate[] theDelegates = m_DrawingToBeActivated.GetInvocationList();
				bool bContinue = true;
				for (int i = 0; i < theDelegates.Length; i++)
				{
					((DrawingToBeActivatedEventHandler)theDelegates[i])(this, e);
					bContinue = (e.ContinueActivate && bContinue);
				}

				e.ContinueActivate = bContinue;
			}

			GC.KeepAlive(this);
		}

		///<summary>
		///The event that signals us that the DrawingToBeActivated operation was 
		///cancelled by some reactor.
		///</summary>
		///<param name="e">Inherited</param>
		internal void FireDrawingActivationCancelled(DrawingActivationCancelledEventArgs e)
		{
			if (m_DrawingActivationCancelled != null)
				m_DrawingActivationCancelled(this, e);
		}
		
		///<summary>
		///The event that signals us that the DrawingToBeActivated operation is finished.
		///</summary>
		///<param name="e">Inherited</param>
		internal void FireDrawingActivated(DrawingActivatedEventArgs e)
		{
			if (m_DrawingActivated != null)
				m_DrawingActivated(this, e);
		}
		
		///<summary>
		///The event that signals us that a drawing was deactivated.
		///</summary>
		///<param name="e">Inherited</param>
		internal void FireDrawingDeactivated(DrawingDeactivatedEventArgs e)
		{
			if (m_DrawingDeactivated != null)
				m_DrawingDeactivated(this, e);
		}
		
		///<summary>
		///The event that signals us that the DrawingSettingsModified operation is finished.
		///</summary>
		///<param name="e">Inherited</param>
		internal void FireDrawingSettingsModified(DrawingSettingsModifiedEventArgs e)
		{
			if (m_DrawingSettingsModified != null)
				m_DrawingSettingsModified(this, e);
		}

		/// <summary>
		/// disposing is true for an explicit Dispose and false from the finalizer. Each branch runs
		/// its local cleanup first and calls the base Dispose in a finally block, so the base
		/// wrapper is still torn down if DisposeInternal throws.
		/// </summary>
		protected override sealed void Dispose(bool disposing)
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

	/// <summary>
	/// Minimal wrapper for a native save set. It only exposes the typed pointer, and like
	/// DrawingSet it deletes nothing itself.
	/// </summary>
	[WrapperAttribute("AcMapSaveSet")]
	public sealed class SaveSet : Autodesk.AutoCAD.Runtime.DisposableWrapper
	{
		internal unsafe AcMapSaveSet* GetImpObj()
		{
			IntPtr impObj = base.UnmanagedObject;
			void* p = impObj.ToPointer();
			GC.KeepAlive(this);
			return (AcMapSaveSet*)p;
		}

		internal SaveSet(IntPtr unmgdObj, bool autoDelete) : base(unmgdObj, autoDelete)
		{
		}

		protected override sealed void DeleteUnmanagedObject()
		{
			// do nothing
		}
	}
}

}
