/*
 * Routes notifications from one native display-management map to managed subscribers. It keeps one
 * instance per native AcMapDMMap pointer in a static Hashtable, which GetEventImpl fills lazily.
 * When an event gets its first handler, its add accessor passes that event's callback mask to
 * DMMapReactorAddRef. When the last handler leaves, the remove accessor passes the same mask to
 * DMMapReactorRelease. The Fire methods deliver callbacks to subscribers, using a Map over the
 * stored pointer as sender. A private count, raised by addRef and lowered by release, removes the
 * instance from the table at zero, and Dispose hands cleanup to ReleaseResources.
 */
using System;

namespace  Autodesk.Gis.Map.DisplayManagement
{
    sealed internal unsafe partial class CMgdDMMapEventImpl : IDisposable
    {
        /// <summary>
        /// Stores the native map pointer without checking it, with the reactor pointer null and the
        /// count at zero; the constructor itself registers no mask. Callers normally use
        /// GetEventImpl instead, so that each pointer gets a single instance and a single set of
        /// handler lists.
        /// </summary>
        public CMgdDMMapEventImpl(AcMapDMMap* unmgd)
        {
            m_DMMapReactor = null;
            m_unmanaged = unmgd;
            m_cRef = 0;

        }

        /// <summary>
        /// Returns the shared instance for a native map, creating and caching it on the first
        /// request. A null pointer yields null and adds no entry. The pointer is boxed as an IntPtr
        /// key, and IntPtr compares and hashes by address, so two calls with the same pointer get
        /// the same object back and share its handlers.
        /// </summary>
        public static CMgdDMMapEventImpl GetEventImpl(AcMapDMMap *unmgd)
        {
            if (unmgd == null)
                return null;
            object key = new IntPtr(unmgd);
            // Hashtable.Contains performs the same key test as ContainsKey.
            if (m_unmgd2EventImpl.Contains(key))
                return (CMgdDMMapEventImpl)m_unmgd2EventImpl[key];
            CMgdDMMapEventImpl impl = new CMgdDMMapEventImpl(unmgd);
            m_unmgd2EventImpl.Add(key, impl);
            return impl;
        }
        /// <summary>
        /// Drops the cached instance for a native map and reports whether one was there; null or an
        /// unknown pointer returns false. Only the table entry goes: the removed instance's handler
        /// lists and masks are not touched here, and a later GetEventImpl for the same pointer
        /// builds a fresh instance with no handlers.
        /// </summary>
        public static bool RemoveEventImpl(AcMapDMMap *unmgd)
        {
            if (unmgd == null)
                return false;
            object key = new IntPtr(unmgd);
            if (m_unmgd2EventImpl.ContainsKey(key))
            {
                m_unmgd2EventImpl.Remove(key);
                return true;
            }
            return false;
        }

        /// <summary>
        /// Creates the shared table before any static member runs, so GetEventImpl and
        /// RemoveEventImpl never find it null.
        /// </summary>
        static CMgdDMMapEventImpl()
        {
            m_unmgd2EventImpl = new System.Collections.Hashtable();
        }

        /// <summary>
        /// The native callback mask is requested only when the list goes from no handlers to one,
        /// so a second subscriber joins the delegate without another AddRef. Removal releases the
        /// mask only when the list becomes empty, so one Release balances the AddRef made for the
        /// first subscriber.
        /// </summary>
        public event ItemAppendedEventHandler ItemAppended
        {
            add
            {
                // AddRef runs before the delegate is combined, so if it throws, the handler is not
                // stored and the list stays empty for the next attempt.
                if (m_ItemAppended == null)
                    DMMapReactorAddRef((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_ITEM_APPENDED_CB_MASK);
               m_ItemAppended += value;
               // Keeps this instance reachable until the accessor has finished its work on it.
               GC.KeepAlive(this);
            }
            remove
            {
               m_ItemAppended -= value;
               // Delegate removal takes off one occurrence at a time. A handler added twice
               // therefore needs two removals before the list is null and the mask is released.
               if (m_ItemAppended == null)
                    DMMapReactorRelease((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_ITEM_APPENDED_CB_MASK);
            }
        }

        /// <summary>
        /// Uses the same first-add, last-remove pairing with its own mask. Each event has its own
        /// handler field, so one event's subscribers never affect another event's AddRef or
        /// Release.
        /// </summary>
        public event ItemErasedEventHandler ItemErased
        {
            add
            {
               if (m_ItemErased == null)
                    DMMapReactorAddRef((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_ITEM_ERASED_CB_MASK);
               m_ItemErased += value;
               GC.KeepAlive(this);
            }
            remove
            {
               m_ItemErased -= value;
               if (m_ItemErased == null)
                    DMMapReactorRelease((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_ITEM_ERASED_CB_MASK);
            }
        }
    
        public event ItemModifiedEventHandler ItemModified
        {
            add
            {
               if (m_ItemModified == null)
                    DMMapReactorAddRef((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_ITEM_MODIFIED_CB_MASK);
               m_ItemModified += value;
               GC.KeepAlive(this);
            }
            remove
            {
               m_ItemModified -= value;
               if (m_ItemModified == null)
                    DMMapReactorRelease((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_ITEM_MODIFIED_CB_MASK);
            }
        }

        /// <summary>
        /// The three style-reference events each pair their own mask the same way. Subscribing to
        /// one of them does not request callbacks for the other two.
        /// </summary>
        public event StyleReferenceAppendedEventHandler StyleReferenceAppended
        {
            add
            {
                if (m_StyleReferenceAppended == null)
                    DMMapReactorAddRef((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLE_REFERENCE_APPENDED_CB_MASK);
                m_StyleReferenceAppended += value;
                GC.KeepAlive(this);
            }
            remove
            {
                m_StyleReferenceAppended -= value;
                if (m_StyleReferenceAppended == null)
                    DMMapReactorRelease((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLE_REFERENCE_APPENDED_CB_MASK);
            }
        }

        public event StyleReferenceErasedEventHandler StyleReferenceErased
        {
            add
            {
                if (m_StyleReferenceErased == null)
                    DMMapReactorAddRef((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLE_REFERENCE_ERASED_CB_MASK);
                m_StyleReferenceErased += value;
                GC.KeepAlive(this);
            }
            remove
            {
                m_StyleReferenceErased -= value;
                if (m_StyleReferenceErased == null)
                    DMMapReactorRelease((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLE_REFERENCE_ERASED_CB_MASK);
            }
        }
    
        public event StyleReferenceModifiedEventHandler StyleReferenceModified
        {
            add
            {
                if (m_StyleReferenceModified == null)
                    DMMapReactorAddRef((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLE_REFERENCE_MODIFIED_CB_MASK);
                m_StyleReferenceModified += value;
                GC.KeepAlive(this);
            }
            remove
            {
                m_StyleReferenceModified -= value;
                if (m_StyleReferenceModified == null)
                    DMMapReactorRelease((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLE_REFERENCE_MODIFIED_CB_MASK);
            }
        }

        /// <summary>
        /// Style appended, erased and modified follow the same pattern, each tracking its own
        /// subscribers through its own field and mask.
        /// </summary>
        public event StyleAppendedEventHandler StyleAppended
        {
            add
            {
                if (m_StyleAppended == null)
                    DMMapReactorAddRef((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLE_APPENDED_CB_MASK);
                m_StyleAppended += value;
                GC.KeepAlive(this);
            }
            remove
            {
                m_StyleAppended -= value;
                if (m_StyleAppended == null)
                    DMMapReactorRelease((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLE_APPENDED_CB_MASK);
            }
        }

        public event StyleErasedEventHandler StyleErased
        {
            add
            {
                if (m_StyleErased == null)
                    DMMapReactorAddRef((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLE_ERASED_CB_MASK);
                m_StyleErased += value;
                GC.KeepAlive(this);
            }
            remove
            {
                m_StyleErased -= value;
                if (m_StyleErased == null)
                    DMMapReactorRelease((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLE_ERASED_CB_MASK);
            }
        }
    
        public event StyleModifiedEventHandler StyleModified
        {
            add
            {
                if (m_StyleModified == null)
                    DMMapReactorAddRef((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLE_MODIFIED_CB_MASK);
                m_StyleModified += value;
                GC.KeepAlive(this);
            }
            remove
            {
                m_StyleModified -= value;
                if (m_StyleModified == null)
                    DMMapReactorRelease((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLE_MODIFIED_CB_MASK);
            }
        }

        /// <summary>
        /// Follows the same pattern. The current-scale change has its own mask, separate from the
        /// mask for scale list additions, erasures and edits below.
        /// </summary>
        public event CurrentScaleModifiedEventHandler CurrentScaleModified
        {
           add
            {
               if (m_CurrentScaleModified == null)
                    DMMapReactorAddRef((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_CURRENTSCALE_MODIFIED_CB_MASK);
               m_CurrentScaleModified += value;
               GC.KeepAlive(this);
            }
            remove
            {
               m_CurrentScaleModified -= value;
               if (m_CurrentScaleModified == null)
                    DMMapReactorRelease((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_CURRENTSCALE_MODIFIED_CB_MASK);
            }
        }

        public event ScaleAddedEventHandler ScaleAdded
        {
            add
            {
               if (m_ScaleAdded == null)
                    DMMapReactorAddRef((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_SCALE_ADDED_CB_MASK);
               m_ScaleAdded += value;
               GC.KeepAlive(this);
            }
            remove
            {
               m_ScaleAdded -= value;
               if (m_ScaleAdded == null)
                    DMMapReactorRelease((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_SCALE_ADDED_CB_MASK);
            }
        }
        
        public event ScaleErasedEventHandler ScaleErased
        {
            add
            {
               if (m_ScaleErased == null)
                    DMMapReactorAddRef((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_SCALE_ERASED_CB_MASK);
               m_ScaleErased += value;
               GC.KeepAlive(this);
            }
            remove
            {
               m_ScaleErased -= value;
               if (m_ScaleErased == null)
                    DMMapReactorRelease((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_SCALE_ERASED_CB_MASK);
            }
        }
    
        public event ScaleModifiedEventHandler ScaleModified
        {
            add
            {
               if (m_ScaleModified == null)
                    DMMapReactorAddRef((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_SCALE_MODIFIED_CB_MASK);
               m_ScaleModified += value;
               GC.KeepAlive(this);
            }
            remove
            {
               m_ScaleModified -= value;
               if (m_ScaleModified == null)
                    DMMapReactorRelease((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_SCALE_MODIFIED_CB_MASK);
            }
        }

        /// <summary>
        /// Begin, end and cancel of a stylization update are separate events with separate masks,
        /// so subscribing to Begin alone requests neither End nor Cancel callbacks.
        /// </summary>
        public event UpdateStylizationBeginEventHandler UpdateStylizationBegin
        {
            add
            {
               if (m_UpdateStylizationBegin == null)
                    DMMapReactorAddRef((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLIZATION_UPDATE_BEGIN_CB_MASK);
               m_UpdateStylizationBegin += value;
               GC.KeepAlive(this);
            }
            remove
            {
               m_UpdateStylizationBegin -= value;
               if (m_UpdateStylizationBegin == null)
                    DMMapReactorRelease((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLIZATION_UPDATE_BEGIN_CB_MASK);
            }
        }

        public event UpdateStylizationEndEventHandler UpdateStylizationEnd
        {
            add
            {
               if (m_UpdateStylizationEnd == null)
                    DMMapReactorAddRef((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLIZATION_UPDATE_END_CB_MASK);
               m_UpdateStylizationEnd += value;
               GC.KeepAlive(this);
            }
            remove
            {
               m_UpdateStylizationEnd -= value;
               if (m_UpdateStylizationEnd == null)
                    DMMapReactorRelease((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLIZATION_UPDATE_END_CB_MASK);
            }
        }

        public event UpdateStylizationCancelEventHandler UpdateStylizationCancel
        {
            add
            {
               if (m_UpdateStylizationCancel == null)
                    DMMapReactorAddRef((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLIZATION_UPDATE_CANCEL_CB_MASK);
               m_UpdateStylizationCancel += value;
               GC.KeepAlive(this);
            }
            remove
            {
               m_UpdateStylizationCancel -= value;
               if (m_UpdateStylizationCancel == null)
                    DMMapReactorRelease((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLIZATION_UPDATE_CANCEL_CB_MASK);
            }
        }

        /// <summary>
        /// The dismiss-stylization trio mirrors the update trio, with three more masks counted
        /// independently.
        /// </summary>
        public event DismissStylizationBeginEventHandler DismissStylizationBegin
        {
            add
            {
               if (m_DismissStylizationBegin == null)
                    DMMapReactorAddRef((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLIZATION_DISMISS_BEGIN_CB_MASK);
               m_DismissStylizationBegin += value;
               GC.KeepAlive(this);
            }
            remove
            {
               m_DismissStylizationBegin -= value;
               if (m_DismissStylizationBegin == null)
                    DMMapReactorRelease((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLIZATION_DISMISS_BEGIN_CB_MASK);
            }
        }

        public event DismissStylizationEndEventHandler DismissStylizationEnd
        {
            add
            {
               if (m_DismissStylizationEnd == null)
                    DMMapReactorAddRef((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLIZATION_DISMISS_END_CB_MASK);
               m_DismissStylizationEnd += value;
               GC.KeepAlive(this);
            }
            remove
            {
               m_DismissStylizationEnd -= value;
               if (m_DismissStylizationEnd == null)
                    DMMapReactorRelease((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLIZATION_DISMISS_END_CB_MASK);
            }
        }

        public event DismissStylizationCancelEventHandler DismissStylizationCancel
        {
            add
            {
               if (m_DismissStylizationCancel == null)
                    DMMapReactorAddRef((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLIZATION_DISMISS_CANCEL_CB_MASK);
               m_DismissStylizationCancel += value;
               GC.KeepAlive(this);
            }
            remove
            {
               m_DismissStylizationCancel -= value;
               if (m_DismissStylizationCancel == null)
                    DMMapReactorRelease((UInt64)AcMapDMMapReactor.AcAcMapDMMapReactor0.DMMAP_REACTOR_STYLIZATION_DISMISS_CANCEL_CB_MASK);
            }
        }
    
#region internal Members
    /// <summary>
    /// Invokes every ItemAppended handler in subscription order with the same arguments; with no
    /// subscribers it returns without calling Map.Create. The sender comes from Map.Create over the
    /// stored native pointer with false as its second argument. An exception from a handler
    /// propagates to the caller and skips the handlers after it.
    /// </summary>
    internal void FireItemAppended(ItemAppendedEventArgs e)
    {
        if (m_ItemAppended != null)
            m_ItemAppended(Map.Create(new IntPtr(m_unmanaged), false), e);
        GC.KeepAlive(this);
   }

    /// <summary>
    /// Map.Create is called once per firing, so every handler of one notification receives the same
    /// sender. The e object is passed through unchanged.
    /// </summary>
    internal void FireItemErased(ItemErasedEventArgs e)
    {
        if (m_ItemErased != null)
            m_ItemErased(Map.Create(new IntPtr(m_unmanaged), false), e);
        GC.KeepAlive(this);
   }

    internal void FireItemModified(ItemModifiedEventArgs e)
    {
        if (m_ItemModified != null)
            m_ItemModified(Map.Create(new IntPtr(m_unmanaged), false), e);
        GC.KeepAlive(this);
   }

    /// <summary>
    /// Like the other Fire methods, it does nothing but deliver; the arguments object is built by
    /// the caller.
    /// </summary>
    internal void FireStyleReferenceAppended(StyleReferenceAppendedEventArgs e)
    {
        if (m_StyleReferenceAppended != null)
            m_StyleReferenceAppended(Map.Create(new IntPtr(m_unmanaged), false), e);
        GC.KeepAlive(this);
    }

    internal void FireStyleReferenceErased(StyleReferenceErasedEventArgs e)
    {
        if (m_StyleReferenceErased != null)
            m_StyleReferenceErased(Map.Create(new IntPtr(m_unmanaged), false), e);
        GC.KeepAlive(this);
   }

    internal void FireStyleReferenceModified(StyleReferenceModifiedEventArgs e)
    {
        if (m_StyleReferenceModified != null)
            m_StyleReferenceModified(Map.Create(new IntPtr(m_unmanaged), false), e);
        GC.KeepAlive(this);
   }

    internal void FireStyleAppended(StyleAppendedEventArgs e)
    {
        if (m_StyleAppended != null)
            m_StyleAppended(Map.Create(new IntPtr(m_unmanaged), false), e);
        GC.KeepAlive(this);
   }

    internal void FireStyleErased(StyleErasedEventArgs e)
    {
        if (m_StyleErased != null)
            m_StyleErased(Map.Create(new IntPtr(m_unmanaged), false), e);
        GC.KeepAlive(this);
   }

    internal void FireStyleModified(StyleModifiedEventArgs e)
    {
        if (m_StyleModified != null)
            m_StyleModified(Map.Create(new IntPtr(m_unmanaged), false), e);
        GC.KeepAlive(this);
   }

    internal void FireCurrentScaleModified(CurrentScaleModifiedEventArgs e)
    {
        if (m_CurrentScaleModified != null)
            m_CurrentScaleModified(Map.Create(new IntPtr(m_unmanaged), false), e);
        GC.KeepAlive(this);
   }

    internal void FireScaleAdded(ScaleAddedEventArgs e)
    {
        if (m_ScaleAdded != null)
            m_ScaleAdded(Map.Create(new IntPtr(m_unmanaged), false), e);
        GC.KeepAlive(this);
   }

    internal void FireScaleErased(ScaleErasedEventArgs e)
    {
        if (m_ScaleErased != null)
            m_ScaleErased(Map.Create(new IntPtr(m_unmanaged), false), e);
        GC.KeepAlive(this);
   }

    internal void FireScaleModified(ScaleModifiedEventArgs e)
    {
        if (m_ScaleModified != null)
            m_ScaleModified(Map.Create(new IntPtr(m_unmanaged), false), e);
        GC.KeepAlive(this);
   }

    /// <summary>
    /// Begin, End and Cancel arrive through separate calls. This class keeps no state linking them,
    /// so an unmatched Begin is not detected here.
    /// </summary>
    internal void FireUpdateStylizationBegin(UpdateStylizationBeginEventArgs e)
    {
        if (m_UpdateStylizationBegin != null)
            m_UpdateStylizationBegin(Map.Create(new IntPtr(m_unmanaged), false), e);
        GC.KeepAlive(this);
    }

    internal void FireUpdateStylizationEnd(UpdateStylizationEndEventArgs e)
    {
        if (m_UpdateStylizationEnd != null)
            m_UpdateStylizationEnd(Map.Create(new IntPtr(m_unmanaged), false), e);
        GC.KeepAlive(this);
    }

    internal void FireUpdateStylizationCancel(UpdateStylizationCancelEventArgs e)
    {
        if (m_UpdateStylizationCancel != null)
            m_UpdateStylizationCancel(Map.Create(new IntPtr(m_unmanaged), false), e);
        GC.KeepAlive(this);
    }

    /// <summary>
    /// Delivery is identical to the update-stylization methods, only keyed to the dismiss handlers.
    /// </summary>
    internal void FireDismissStylizationBegin(DismissStylizationBeginEventArgs e)
    {
        if (m_DismissStylizationBegin != null)
            m_DismissStylizationBegin(Map.Create(new IntPtr(m_unmanaged), false), e);
        GC.KeepAlive(this);
    }

    internal void FireDismissStylizationEnd(DismissStylizationEndEventArgs e)
    {
        if (m_DismissStylizationEnd != null)
            m_DismissStylizationEnd(Map.Create(new IntPtr(m_unmanaged), false), e);
        GC.KeepAlive(this);
    }

    internal void FireDismissStylizationCancel(DismissStylizationCancelEventArgs e)
    {
        if (m_DismissStylizationCancel != null)
            m_DismissStylizationCancel(Map.Create(new IntPtr(m_unmanaged), false), e);
        GC.KeepAlive(this);
    }
#endregion
    
#region Private Implementation
   /// <summary>
   /// Raises the instance count with no upper check; each call is expected to be matched by one
   /// release.
   /// </summary>
   private void addRef()
   {
      m_cRef++;
   }

   /// <summary>
   /// Lowers the count and returns the new value. For example, after two addRef calls the first
   /// release returns 1 and keeps the table entry. The second returns 0 and calls RemoveEventImpl,
   /// so the next GetEventImpl for the same pointer creates a new instance.
   /// </summary>
   private uint release()
   {
      if (--m_cRef == 0)
      {
         RemoveEventImpl(m_unmanaged);
         GC.KeepAlive(this);
         return 0;
      }
      return m_cRef;
   }

    /// <summary>
    /// One multicast delegate per event. Null means no subscribers, which is the state the add and
    /// remove accessors test to decide when to AddRef or Release a mask.
    /// </summary>
    ItemAppendedEventHandler m_ItemAppended;
    ItemErasedEventHandler m_ItemErased;
    ItemModifiedEventHandler m_ItemModified;
    StyleReferenceAppendedEventHandler m_StyleReferenceAppended;
    StyleReferenceErasedEventHandler m_StyleReferenceErased;
    StyleReferenceModifiedEventHandler m_StyleReferenceModified;
    StyleAppendedEventHandler m_StyleAppended;
    StyleErasedEventHandler m_StyleErased;
    StyleModifiedEventHandler m_StyleModified;
    CurrentScaleModifiedEventHandler m_CurrentScaleModified;
    ScaleAddedEventHandler m_ScaleAdded;
    ScaleErasedEventHandler m_ScaleErased;
    ScaleModifiedEventHandler m_ScaleModified;
    UpdateStylizationBeginEventHandler m_UpdateStylizationBegin;
    UpdateStylizationEndEventHandler m_UpdateStylizationEnd;
    UpdateStylizationCancelEventHandler m_UpdateStylizationCancel;
    DismissStylizationBeginEventHandler m_DismissStylizationBegin;
    DismissStylizationEndEventHandler m_DismissStylizationEnd;
    DismissStylizationCancelEventHandler m_DismissStylizationCancel;
    
    CDMMapReactorImpl *m_DMMapReactor;
    /// <summary>
    /// The native map this instance serves. It is both the key the instance is stored under in the
    /// static table and the pointer each Fire method wraps as sender.
    /// </summary>
    AcMapDMMap *m_unmanaged;
    /// <summary>
    /// Shared by all instances, it holds each cached instance alive by reference until
    /// RemoveEventImpl takes it out.
    /// </summary>
    static System.Collections.Hashtable m_unmgd2EventImpl;
    /// <summary>
    /// Unsigned count changed only by addRef and release; it starts at zero in the constructor.
    /// </summary>
    private uint m_cRef;
    #endregion

    /// <summary>
    /// Only the disposing path calls ReleaseResources; a false argument does nothing.
    /// </summary>
    protected void Dispose(bool disposing)
    {
        if (disposing)
        {
            ReleaseResources();
        }
    }

    #region " IDisposable Support "
    public void Dispose()
    {
        // Do not change this code.  Put cleanup code in Dispose (bool disposing)
        // above.
        Dispose(true);
        // Runs after the disposing path so the garbage collector does not also finalize this
        // object.
        GC.SuppressFinalize(this);
        GC.KeepAlive(this);
    }
    #endregion
}
}
