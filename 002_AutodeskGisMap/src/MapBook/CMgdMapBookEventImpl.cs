/*
 * Keeps one object per native database that holds managed subscribers to eight map book events and
 * raises them. GetEventImpl looks up or creates the object in a static table keyed by the database
 * pointer. The constructor hooks the database's Disposed event, so GoodBye removes and disposes
 * the object when the database goes away. Each event's add accessor calls mapBookReactorAddRef
 * when its first handler arrives, and its remove accessor calls mapBookReactorRelease when its
 * last handler leaves. The Fire methods run the other way: they invoke the stored delegate with a
 * Database wrapper as the sender.
 */
using System;
using System.Collections;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Autodesk.Gis.Map.MapBook
{
    internal sealed partial class CMgdMapBookEventImpl : IDisposable
    {
        /// <summary>
        /// Event handler for the Map Book Erased Event.
        /// </summary>
        private MapBookErasedEventHandler m_mapBookErasedEvent;

        /// <summary>
        /// Event handler for the Map Book Appended Event.
        /// </summary>
        private MapBookAppendedEventHandler m_mapBookAppendedEvent;

        /// <summary>
        /// Event handler for the Map Book Modified Event.
        /// </summary>
        private MapBookModifiedEventHandler m_mapBookModifiedEvent;

        /// <summary>
        /// Event handler for the Map Book SetCurrent Event.
        /// </summary>
        private MapBookSetCurrentEventHandler m_mapBookSetCurrentEvent;

        /// <summary>
        /// Event handler for the Map Book TileModified Event.
        /// </summary>
        private MapBookTileModifiedEventHandler m_mapBookTileModifiedEvent;

        /// <summary>
        /// Event handler for the Map Book WillBeErased Event.
        /// </summary>
        private MapBookWillBeErasedEventHandler m_mapBookWillBeErasedEvent;

        /// <summary>
        /// Event handler for the Map Book TreeNodeModified Event.
        /// </summary>
        private MapBookTreeNodeModifiedEventHandler m_mapBookTreeNodeModifiedEvent;

        /// <summary>
        /// Event handler for the Map Book TileWillBeErased Event.
        /// </summary>
        private MapBookTileWillBeErasedEventHandler m_mapBookTileWillBeErasedEvent;

        /// <summary>
        /// Handler of the goodbye event.
        /// </summary>
        private EventHandler m_goodByeEventHandler;

        /// <summary>
        /// Pointer to Book reactor implementation (c++).
        /// </summary>
        private unsafe CBookReactorImp* m_bookReactor;

        /// <summary>
        /// Native database this object serves. It is also the key under which the object sits in
        /// m_db2EventImpl, and it is wrapped as the sender passed to handlers.
        /// </summary>
        private unsafe AcDbDatabase* m_db;

        /// <summary>
        /// Hash table used to store database to event imp mapping.
        /// </summary>
        private static Hashtable m_db2EventImpl;

        /// <summary>
        /// Reference count.
        /// </summary>
        private uint m_cRef;

        /// <summary>
        /// Construct an instance of CMgdMapBookEventImpl.
        /// </summary>
        /// <param name="db">The AutoCAD database object.</param>
        public unsafe CMgdMapBookEventImpl(AcDbDatabase* db)
        {
            // Starts with no reactor pointer and a zero reference count.
            this.m_bookReactor = null;
            this.m_db = db;
            this.m_cRef = 0;
            // Wraps the pointer as a managed Database only to reach its Disposed event.
            // GetEventImpl never calls this constructor with a null pointer.
            Autodesk.AutoCAD.DatabaseServices.Database database = (Autodesk.AutoCAD.DatabaseServices.Database)Autodesk.AutoCAD.Runtime.RXObject.Create((IntPtr)db, false);
            EventHandler eventHandler;
            // The same delegate instance is both kept in m_goodByeEventHandler and subscribed, so
            // the object keeps a reference to exactly what was attached.
            this.m_goodByeEventHandler = eventHandler = new EventHandler(this.GoodBye);
            database.Disposed += eventHandler;
            // Keeps this object reachable until the wrapper and native pointer have been used.
            GC.KeepAlive((object)this);
        }

        /// <summary>
        /// Static constructor.
        /// </summary>
        static CMgdMapBookEventImpl()
        {
            // Create a hash table to store object from database
            // and event implementation object pair.
            m_db2EventImpl = new Hashtable();
        }

        /// <summary>
        /// Returns null for a null pointer; otherwise one object per pointer. The first call
        /// constructs it, which also subscribes GoodBye to database disposal, and stores it; later
        /// calls return the stored object. BookManager's event accessors call this on every add and
        /// remove.
        /// </summary>
        public static unsafe CMgdMapBookEventImpl GetEventImpl(AcDbDatabase* db)
        {
            if ((IntPtr)db == IntPtr.Zero)
                return null;
            object key = (IntPtr)db;
            if (m_db2EventImpl.Contains(key))
                return (CMgdMapBookEventImpl)m_db2EventImpl[key];
            CMgdMapBookEventImpl evImpl = new CMgdMapBookEventImpl(db);
            m_db2EventImpl.Add(key, evImpl);
            return evImpl;
        }

        /// <summary>
        /// Returns false for a null or unknown pointer and true after dropping the entry. It does
        /// not dispose the object or unsubscribe its Disposed handler, and a later GetEventImpl for
        /// the same pointer builds a fresh object with no subscribers.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public static unsafe bool RemoveEventImpl(AcDbDatabase* db)
        {
            if ((IntPtr)db == IntPtr.Zero)
                return false;
            object key = (IntPtr)db;
            if (!m_db2EventImpl.ContainsKey(key))
                return false;
            m_db2EventImpl.Remove(key);
            return true;
        }

        /// <summary>
        /// The eight events pass 1, 2, 4, 8, 16, 32, 64 and 128, one value per event, and each
        /// event's add and remove use the same value.
        /// </summary>
        public event MapBookErasedEventHandler MapBookErased
        {
            add
            {
                // The null test runs before Combine, so mapBookReactorAddRef with 4 runs only for
                // the first handler. For example, adding handlers A then B calls it once, not
                // twice.
                if (this.m_mapBookErasedEvent == null)
                    this.mapBookReactorAddRef(4L);
                this.m_mapBookErasedEvent = (MapBookErasedEventHandler)System.Delegate.Combine((System.Delegate)this.m_mapBookErasedEvent, (System.Delegate)value);
                GC.KeepAlive((object)this);
            }
            remove
            {
                // Delegate.Remove returns null once the last handler is gone. Only then does the
                // accessor fall through to mapBookReactorRelease with the same value 4; while
                // handlers remain it returns early.
                MapBookErasedEventHandler erasedEventHandler = (MapBookErasedEventHandler)System.Delegate.Remove((System.Delegate)this.m_mapBookErasedEvent, (System.Delegate)value);
                this.m_mapBookErasedEvent = erasedEventHandler;
                if (erasedEventHandler != null)
                    return;
                this.mapBookReactorRelease(4L);
            }
        }

        public event MapBookAppendedEventHandler MapBookAppended
        {
            add
            {
                // Same first-handler check as MapBookErased, paired with value 1 in the remove
                // accessor.
                if (this.m_mapBookAppendedEvent == null)
                    this.mapBookReactorAddRef(1L);
                this.m_mapBookAppendedEvent = (MapBookAppendedEventHandler)System.Delegate.Combine((System.Delegate)this.m_mapBookAppendedEvent, (System.Delegate)value);
                GC.KeepAlive((object)this);
            }
            remove
            {
                MapBookAppendedEventHandler appendedEventHandler = (MapBookAppendedEventHandler)System.Delegate.Remove((System.Delegate)this.m_mapBookAppendedEvent, (System.Delegate)value);
                this.m_mapBookAppendedEvent = appendedEventHandler;
                if (appendedEventHandler != null)
                    return;
                this.mapBookReactorRelease(1L);
            }
        }

        public event MapBookModifiedEventHandler MapBookModified
        {
            add
            {
                if (this.m_mapBookModifiedEvent == null)
                    this.mapBookReactorAddRef(2L);
                this.m_mapBookModifiedEvent = (MapBookModifiedEventHandler)System.Delegate.Combine((System.Delegate)this.m_mapBookModifiedEvent, (System.Delegate)value);
                GC.KeepAlive((object)this);
            }
            remove
            {
                MapBookModifiedEventHandler modifiedEventHandler = (MapBookModifiedEventHandler)System.Delegate.Remove((System.Delegate)this.m_mapBookModifiedEvent, (System.Delegate)value);
                this.m_mapBookModifiedEvent = modifiedEventHandler;
                if (modifiedEventHandler != null)
                    return;
                this.mapBookReactorRelease(2L);
            }
        }

        public event MapBookSetCurrentEventHandler MapBookSetCurrent
        {
            add
            {
                // Same first-handler check, paired with value 8 in the remove accessor.
                if (this.m_mapBookSetCurrentEvent == null)
                    this.mapBookReactorAddRef(8L);
                this.m_mapBookSetCurrentEvent = (MapBookSetCurrentEventHandler)System.Delegate.Combine((System.Delegate)this.m_mapBookSetCurrentEvent, (System.Delegate)value);
                GC.KeepAlive((object)this);
            }
            remove
            {
                MapBookSetCurrentEventHandler currentEventHandler = (MapBookSetCurrentEventHandler)System.Delegate.Remove((System.Delegate)this.m_mapBookSetCurrentEvent, (System.Delegate)value);
                this.m_mapBookSetCurrentEvent = currentEventHandler;
                if (currentEventHandler != null)
                    return;
                this.mapBookReactorRelease(8L);
            }
        }

        public event MapBookTileModifiedEventHandler MapBookTileModified
        {
            add
            {
                if (this.m_mapBookTileModifiedEvent == null)
                    this.mapBookReactorAddRef(16L);
                this.m_mapBookTileModifiedEvent = (MapBookTileModifiedEventHandler)System.Delegate.Combine((System.Delegate)this.m_mapBookTileModifiedEvent, (System.Delegate)value);
                GC.KeepAlive((object)this);
            }
            remove
            {
                MapBookTileModifiedEventHandler modifiedEventHandler = (MapBookTileModifiedEventHandler)System.Delegate.Remove((System.Delegate)this.m_mapBookTileModifiedEvent, (System.Delegate)value);
                this.m_mapBookTileModifiedEvent = modifiedEventHandler;
                if (modifiedEventHandler != null)
                    return;
                this.mapBookReactorRelease(16L);
            }
        }

        public event MapBookTreeNodeModifiedEventHandler MapBookTreeNodeModified
        {
            add
            {
                if (this.m_mapBookTreeNodeModifiedEvent == null)
                    this.mapBookReactorAddRef(32L);
                this.m_mapBookTreeNodeModifiedEvent = (MapBookTreeNodeModifiedEventHandler)System.Delegate.Combine((System.Delegate)this.m_mapBookTreeNodeModifiedEvent, (System.Delegate)value);
                GC.KeepAlive((object)this);
            }
            remove
            {
                MapBookTreeNodeModifiedEventHandler modifiedEventHandler = (MapBookTreeNodeModifiedEventHandler)System.Delegate.Remove((System.Delegate)this.m_mapBookTreeNodeModifiedEvent, (System.Delegate)value);
                this.m_mapBookTreeNodeModifiedEvent = modifiedEventHandler;
                if (modifiedEventHandler != null)
                    return;
                this.mapBookReactorRelease(32L);
            }
        }

        public event MapBookTileWillBeErasedEventHandler MapBookTileWillBeErased
        {
            add
            {
                // Same first-handler check, paired with value 64 in the remove accessor.
                if (this.m_mapBookTileWillBeErasedEvent == null)
                    this.mapBookReactorAddRef(64L);
                this.m_mapBookTileWillBeErasedEvent = (MapBookTileWillBeErasedEventHandler)System.Delegate.Combine((System.Delegate)this.m_mapBookTileWillBeErasedEvent, (System.Delegate)value);
                GC.KeepAlive((object)this);
            }
            remove
            {
                MapBookTileWillBeErasedEventHandler willBeErasedEventHandler = (MapBookTileWillBeErasedEventHandler)System.Delegate.Remove((System.Delegate)this.m_mapBookTileWillBeErasedEvent, (System.Delegate)value);
                this.m_mapBookTileWillBeErasedEvent = willBeErasedEventHandler;
                if (willBeErasedEventHandler != null)
                    return;
                this.mapBookReactorRelease(64L);
            }
        }

        public event MapBookWillBeErasedEventHandler MapBookWillBeErased
        {
            add
            {
                if (this.m_mapBookWillBeErasedEvent == null)
                    this.mapBookReactorAddRef(128L);
                this.m_mapBookWillBeErasedEvent = (MapBookWillBeErasedEventHandler)System.Delegate.Combine((System.Delegate)this.m_mapBookWillBeErasedEvent, (System.Delegate)value);
                GC.KeepAlive((object)this);
            }
            remove
            {
                MapBookWillBeErasedEventHandler willBeErasedEventHandler = (MapBookWillBeErasedEventHandler)System.Delegate.Remove((System.Delegate)this.m_mapBookWillBeErasedEvent, (System.Delegate)value);
                this.m_mapBookWillBeErasedEvent = willBeErasedEventHandler;
                if (willBeErasedEventHandler != null)
                    return;
                this.mapBookReactorRelease(128L);
            }
        }

        /// <summary>
        /// Called to release the event impl object when database backing the event impl is disposed.
        /// </summary>
        public unsafe void GoodBye(object sender, System.EventArgs e)
        {
            // The Hashtable indexer returns null for a missing key, so a GoodBye after the entry
            // is gone finds nothing and does nothing. The object found is dropped from the table
            // before it is disposed.
            CMgdMapBookEventImpl eventImp = (CMgdMapBookEventImpl)m_db2EventImpl[(IntPtr)this.m_db];
            if (eventImp != (CMgdMapBookEventImpl)null)
            {
                CMgdMapBookEventImpl.RemoveEventImpl(this.m_db);
                eventImp.Dispose();
            }
            GC.KeepAlive((object)this);
        }

        /// <summary>
        /// Raises only when a subscriber exists. The delegate is copied to a local before the call,
        /// and a Database wrapper is built from m_db as the sender on every firing. The other Fire
        /// methods follow the same steps for their own events.
        /// </summary>
        internal unsafe void FireMapBookAppended(MapBookAppendedEventArgs e)
        {
            if (this.m_mapBookAppendedEvent != null)
            {
                MapBookAppendedEventHandler appendedEventHandler = this.m_mapBookAppendedEvent;
                // The sender is typed as RXObject, so handlers receive the database through that
                // base type.
                Autodesk.AutoCAD.Runtime.RXObject obj = (Autodesk.AutoCAD.Runtime.RXObject)Autodesk.AutoCAD.Runtime.RXObject.Create((IntPtr)this.m_db, false);
                appendedEventHandler(obj, e);
            }
            // Keeps this object reachable until the handlers have returned and m_db has been used.
            GC.KeepAlive((object)this);
        }

        internal unsafe void FireMapBookModified(MapBookModifiedEventArgs e)
        {
            if (this.m_mapBookModifiedEvent != null)
            {
                MapBookModifiedEventHandler modifiedEventHandler = this.m_mapBookModifiedEvent;
                Autodesk.AutoCAD.Runtime.RXObject obj = (Autodesk.AutoCAD.Runtime.RXObject)Autodesk.AutoCAD.Runtime.RXObject.Create((IntPtr)this.m_db, false);
                modifiedEventHandler(obj, e);
            }
            GC.KeepAlive((object)this);
        }

        internal unsafe void FireMapBookErased(MapBookErasedEventArgs e)
        {
            if (this.m_mapBookErasedEvent != null)
            {
                MapBookErasedEventHandler erasedEventHandler = this.m_mapBookErasedEvent;
                Autodesk.AutoCAD.Runtime.RXObject obj = (Autodesk.AutoCAD.Runtime.RXObject)Autodesk.AutoCAD.Runtime.RXObject.Create((IntPtr)this.m_db, false);
                erasedEventHandler(obj, e);
            }
            GC.KeepAlive((object)this);
        }

        internal unsafe void FireMapBookSetCurrent(MapBookSetCurrentEventArgs e)
        {
            if (this.m_mapBookSetCurrentEvent != null)
            {
                MapBookSetCurrentEventHandler currentEventHandler = this.m_mapBookSetCurrentEvent;
                Autodesk.AutoCAD.Runtime.RXObject obj = (Autodesk.AutoCAD.Runtime.RXObject)Autodesk.AutoCAD.Runtime.RXObject.Create((IntPtr)this.m_db, false);
                currentEventHandler(obj, e);
            }
            GC.KeepAlive((object)this);
        }

        internal unsafe void FireMapBookTileModified(MapBookTileModifiedEventArgs e)
        {
            if (this.m_mapBookTileModifiedEvent != null)
            {
                MapBookTileModifiedEventHandler modifiedEventHandler = this.m_mapBookTileModifiedEvent;
                Autodesk.AutoCAD.Runtime.RXObject obj = (Autodesk.AutoCAD.Runtime.RXObject)Autodesk.AutoCAD.Runtime.RXObject.Create((IntPtr)this.m_db, false);
                modifiedEventHandler(obj, e);
            }
            GC.KeepAlive((object)this);
        }

        internal unsafe void FireMapBookWillBeErased(MapBookWillBeErasedEventArgs e)
        {
            if (this.m_mapBookWillBeErasedEvent != null)
            {
                MapBookWillBeErasedEventHandler willBeErasedEventHandler = this.m_mapBookWillBeErasedEvent;
                Autodesk.AutoCAD.Runtime.RXObject obj = (Autodesk.AutoCAD.Runtime.RXObject)Autodesk.AutoCAD.Runtime.RXObject.Create((IntPtr)this.m_db, false);
                willBeErasedEventHandler(obj, e);
            }
            GC.KeepAlive((object)this);
        }

        internal unsafe void FireMapBookTreeNodeModified(MapBookTreeNodeModifiedEventArgs e)
        {
            if (this.m_mapBookTreeNodeModifiedEvent != null)
            {
                MapBookTreeNodeModifiedEventHandler modifiedEventHandler = this.m_mapBookTreeNodeModifiedEvent;
                Autodesk.AutoCAD.Runtime.RXObject obj = (Autodesk.AutoCAD.Runtime.RXObject)Autodesk.AutoCAD.Runtime.RXObject.Create((IntPtr)this.m_db, false);
                modifiedEventHandler(obj, e);
            }
            GC.KeepAlive((object)this);
        }

        internal unsafe void FireMapBookTileWillBeErased(MapBookTileWillBeErasedEventArgs e)
        {
            if (this.m_mapBookTileWillBeErasedEvent != null)
            {
                MapBookTileWillBeErasedEventHandler willBeErasedEventHandler = this.m_mapBookTileWillBeErasedEvent;
                Autodesk.AutoCAD.Runtime.RXObject obj = (Autodesk.AutoCAD.Runtime.RXObject)Autodesk.AutoCAD.Runtime.RXObject.Create((IntPtr)this.m_db, false);
                willBeErasedEventHandler(obj, e);
            }
            GC.KeepAlive((object)this);
        }

        /// <summary>
        /// Increments the unsigned count; release undoes it.
        /// </summary>
        private void addRef()
        {
            ++this.m_cRef;
        }

        /// <summary>
        /// Decrements the count. On reaching zero it drops this object from the table and returns
        /// 0; otherwise it returns the new count. For example, after two addRef calls, release
        /// returns 1, then 0, and removes the entry. The count is unsigned, so each release must
        /// follow a matching addRef; a decrement from zero would wrap to uint.MaxValue instead of
        /// reaching zero.
        /// </summary>
        private unsafe uint release()
        {
            uint num = this.m_cRef - 1U;
            this.m_cRef = num;
            if ((int)num == 0)
            {
                CMgdMapBookEventImpl.RemoveEventImpl(this.m_db);
                GC.KeepAlive((object)this);
                return 0U;
            }
            return num;
        }

        /// <summary>
        /// Only the disposing path does work, through ReleaseResources; a false argument does
        /// nothing.
        /// </summary>
        protected void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
                this.ReleaseResources();
        }

        /// <summary>
        /// SuppressFinalize follows the release so the object is not queued for finalization
        /// afterwards.
        /// </summary>
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize((object)this);
            GC.KeepAlive((object)this);
        }
    }
}
