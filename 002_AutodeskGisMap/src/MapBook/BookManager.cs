/*
 * Gives each native AutoCAD database one managed book manager, kept in a static table keyed by the
 * database pointer, and offers static helpers that pass books, tile settings or databases straight
 * to native Module1 calls. GetBookManager looks up or creates the manager. The overload taking a
 * managed Database also hooks that database's Disposed event once, so GoodBye drops the cache
 * entry when the database goes away. The map book events on a manager store no handlers of their
 * own: each add or remove fetches the CMgdMapBookEventImpl cached for the same pointer and
 * forwards to it. Dispose unhooks the Disposed handler before the base wrapper is disposed.
 */
using System;
using System.Collections;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.MapBook
{
    [Wrapper("AcMapMbMapBookManager")]
    public sealed class BookManager : DisposableWrapper
    {
        /// <summary>
        /// Maps a database pointer, boxed as IntPtr, to its single BookManager. GetBookManager
        /// fills it, and RemoveBookManager (also reached through GoodBye) empties it; entries stay
        /// until one of those runs.
        /// </summary>
        private static Hashtable m_db2BookManager;

        /// <summary>
        /// Native database this manager serves. It is set at construction and cleared to null by
        /// GoodBye, after which event subscriptions through this manager find no event object and
        /// do nothing.
        /// </summary>
        private unsafe AcDbDatabase* m_db;

        /// <summary>
        /// Handler of the goodbye event.
        /// </summary>
        private EventHandler m_goodByeEventHandler;

        /// <summary>
        /// Each read calls ErrorManager.Create; this class holds no instance of its own.
        /// </summary>
        public static ErrorManager ErrorManager
        {
            get
            {
                return Autodesk.Gis.Map.MapBook.ErrorManager.Create();
            }
        }

        /// <summary>
        /// Construct a book manager object.
        /// </summary>
        internal unsafe BookManager(AcDbDatabase* db)
            : base()
        {
            // Only stores the pointer; the Disposed hook is attached later, by the Database
            // overload of GetBookManager.
            this.m_db = db;
        }

        /// <summary>
        /// Static constructor.
        /// </summary>
        static BookManager()
        {
            // Create a hash table to store object from database
            // and book manager object pair.
            m_db2BookManager = new Hashtable();
        }

        /// <summary>
        /// Returns null for a null pointer. Otherwise the same pointer always yields the same
        /// manager: the first call creates and stores it, and later calls return the stored one.
        /// This overload does not hook database disposal by itself.
        /// </summary>
        internal static unsafe BookManager GetBookManager(AcDbDatabase* db)
        {
            if ((IntPtr)db == IntPtr.Zero)
                return null;
            // The boxed IntPtr is used as the key for both lookup and insertion; Hashtable
            // compares boxed IntPtr values by address, so separate boxes of the same pointer
            // match.
            object key = (IntPtr)db;
            if (m_db2BookManager.Contains(key))
                return (BookManager)m_db2BookManager[key];
            BookManager bookMgr = new BookManager(db);
            m_db2BookManager.Add(key, bookMgr);
            return bookMgr;
        }

        /// <summary>
        /// Looks up the manager through the pointer overload, then subscribes GoodBye to the
        /// database's Disposed event. The handler field doubles as a flag: it is set on the first
        /// call, so a second call for the same database does not subscribe again.
        /// </summary>
        internal static unsafe BookManager GetBookManager(Autodesk.AutoCAD.DatabaseServices.Database db)
        {
            IntPtr dbPtr = db.UnmanagedObject;
            BookManager bookMgr = GetBookManager((AcDbDatabase*)(void*)dbPtr);
            if (bookMgr != null && bookMgr.m_goodByeEventHandler == null)
                db.Disposed += bookMgr.m_goodByeEventHandler = new EventHandler(bookMgr.GoodBye);
            return bookMgr;
        }

        /// <summary>
        /// Left empty: the manager never deletes the database pointer it holds.
        /// </summary>
        protected sealed override void DeleteUnmanagedObject()
        {
            // Do nothing
        }

        /// <summary>
        /// Returns false for a null pointer or one not in the cache, and true after removing the
        /// entry. It only drops the table entry; it neither disposes the manager nor unhooks its
        /// Disposed handler.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        internal static unsafe bool RemoveBookManager(AcDbDatabase* db)
        {
            if ((IntPtr)db == IntPtr.Zero)
                return false;
            object key = (IntPtr)db;
            if (!m_db2BookManager.ContainsKey(key))
                return false;
            m_db2BookManager.Remove(key);
            return true;
        }

        /// <summary>
        /// Wraps the stored pointer as a Database again to reach its Disposed event, then
        /// unsubscribes the handler attached by GetBookManager. The unsubscribe is skipped when no
        /// handler was ever attached or the wrapper is null. GC.KeepAlive keeps this object
        /// reachable until the native pointer has been used.
        /// </summary>
        private unsafe void RemoveGoodByeHandler()
        {
            Autodesk.AutoCAD.DatabaseServices.Database database = (Autodesk.AutoCAD.DatabaseServices.Database)RXObject.Create((IntPtr)this.m_db, false);
            if (this.m_goodByeEventHandler != null && database != null)
                database.Disposed -= this.m_goodByeEventHandler;
            GC.KeepAlive((object)this);
        }

        /// <summary>
        /// Set environment for running the book API.
        /// </summary>
        /// <param name="mapBook">The map book to be activated.</param>
        public static unsafe void SetMapBookEnvironment(Book mapBook)
        {
            // The book's native object goes to Module1, and the returned status is checked by
            // Interop.Check.
            Autodesk.AutoCAD.Runtime.Interop.Check(Module1.BookManagerSetMapBookEnvironment(mapBook.GetImpObj()));
        }

        /// <summary>
        /// Set environment for creating tiles in AutoCAD workspace.
        /// </summary>
        /// <param name="tileGeneratorSettings">The setting parameter for the tile generator.</param>
        public static unsafe void SetMapBookDMEnvironment(TileGeneratorSettings tileGeneratorSettings)
        {
            // Same as SetMapBookEnvironment, but with the native object of the tile generator
            // settings.
            Autodesk.AutoCAD.Runtime.Interop.Check(Module1.BookManagerSetMapBookDMEnvironment(tileGeneratorSettings.GetImpObj()));
        }

        /// <summary>
        /// Detect if there is map book data in the AutoCAD database.
        /// </summary>
        /// <param name="database">The input AutoCAD database.</param>
        [return: MarshalAs(UnmanagedType.U1)]
        public static unsafe bool HasMapBookData(Autodesk.AutoCAD.DatabaseServices.Database database)
        {
            // Reads the native pointer behind the managed database and asks Module1 directly; this
            // call neither creates nor caches a BookManager.
            IntPtr dbPtr = database.UnmanagedObject;
            return Module1.BookManagerHasMapBookData((AcDbDatabase*)(void*)dbPtr);
        }

        /// <summary>
        /// Called to remove this book manager from the cache when the database object is disposed.
        /// </summary>
        internal unsafe void GoodBye(object sender, System.EventArgs e)
        {
            // For a non-null pointer, GetBookManager always returns a manager, creating and
            // storing one if absent, so the removal runs whenever m_db is set. Once m_db has been
            // cleared, the null result makes later calls do nothing.
            if (BookManager.GetBookManager(this.m_db) != null)
            {
                BookManager.RemoveBookManager(this.m_db);
                // With the pointer cleared, later event add or remove calls on this manager pass
                // null to GetEventImpl, get null back and are skipped.
                this.m_db = null;
            }
        }

        /// <summary>
        /// The event handler for the Map Book Erased Event.
        /// </summary>
        public unsafe event MapBookErasedEventHandler MapBookErased
        {
            // Fetches or creates the event object shared for this database pointer and stores the
            // handler there, not here. Every event below follows the same pattern.
            add
            {
                CMgdMapBookEventImpl evImpl = CMgdMapBookEventImpl.GetEventImpl(this.m_db);
                if (evImpl != (CMgdMapBookEventImpl)null)
                    evImpl.MapBookErased += value;
                GC.KeepAlive((object)this);
            }
            remove
            {
                // Removal goes to the same cached event object, so a handler added through any
                // manager for this database can be removed here while the cache entry survives.
                CMgdMapBookEventImpl evImpl = CMgdMapBookEventImpl.GetEventImpl(this.m_db);
                if (evImpl != (CMgdMapBookEventImpl)null)
                    evImpl.MapBookErased -= value;
                GC.KeepAlive((object)this);
            }
        }

        /// <summary>
        /// The event handler for the Map Book Appended Event.
        /// </summary>
        public unsafe event MapBookAppendedEventHandler MapBookAppended
        {
            add
            {
                CMgdMapBookEventImpl evImpl = CMgdMapBookEventImpl.GetEventImpl(this.m_db);
                if (evImpl != (CMgdMapBookEventImpl)null)
                    evImpl.MapBookAppended += value;
                GC.KeepAlive((object)this);
            }
            remove
            {
                CMgdMapBookEventImpl evImpl = CMgdMapBookEventImpl.GetEventImpl(this.m_db);
                if (evImpl != (CMgdMapBookEventImpl)null)
                    evImpl.MapBookAppended -= value;
                GC.KeepAlive((object)this);
            }
        }

        /// <summary>
        /// The event handler for the Map Book Modified Event.
        /// </summary>
        public unsafe event MapBookModifiedEventHandler MapBookModified
        {
            add
            {
                CMgdMapBookEventImpl evImpl = CMgdMapBookEventImpl.GetEventImpl(this.m_db);
                if (evImpl != (CMgdMapBookEventImpl)null)
                    evImpl.MapBookModified += value;
                GC.KeepAlive((object)this);
            }
            remove
            {
                CMgdMapBookEventImpl evImpl = CMgdMapBookEventImpl.GetEventImpl(this.m_db);
                if (evImpl != (CMgdMapBookEventImpl)null)
                    evImpl.MapBookModified -= value;
                GC.KeepAlive((object)this);
            }
        }

        /// <summary>
        /// The event handler for the Map Book SetCurrent Event.
        /// </summary>
        public unsafe event MapBookSetCurrentEventHandler MapBookSetCurrent
        {
            add
            {
                CMgdMapBookEventImpl evImpl = CMgdMapBookEventImpl.GetEventImpl(this.m_db);
                if (evImpl != (CMgdMapBookEventImpl)null)
                    evImpl.MapBookSetCurrent += value;
                GC.KeepAlive((object)this);
            }
            remove
            {
                CMgdMapBookEventImpl evImpl = CMgdMapBookEventImpl.GetEventImpl(this.m_db);
                if (evImpl != (CMgdMapBookEventImpl)null)
                    evImpl.MapBookSetCurrent -= value;
                GC.KeepAlive((object)this);
            }
        }

        /// <summary>
        /// The event handler for the Map Book WillBeErased Event.
        /// </summary>
        public unsafe event MapBookWillBeErasedEventHandler MapBookWillBeErased
        {
            add
            {
                CMgdMapBookEventImpl evImpl = CMgdMapBookEventImpl.GetEventImpl(this.m_db);
                if (evImpl != (CMgdMapBookEventImpl)null)
                    evImpl.MapBookWillBeErased += value;
                GC.KeepAlive((object)this);
            }
            remove
            {
                CMgdMapBookEventImpl evImpl = CMgdMapBookEventImpl.GetEventImpl(this.m_db);
                if (evImpl != (CMgdMapBookEventImpl)null)
                    evImpl.MapBookWillBeErased -= value;
                GC.KeepAlive((object)this);
            }
        }

        /// <summary>
        /// The event handler for the Map Book TileModified Event.
        /// </summary>
        public unsafe event MapBookTileModifiedEventHandler MapBookTileModified
        {
            add
            {
                CMgdMapBookEventImpl evImpl = CMgdMapBookEventImpl.GetEventImpl(this.m_db);
                if (evImpl != (CMgdMapBookEventImpl)null)
                    evImpl.MapBookTileModified += value;
                GC.KeepAlive((object)this);
            }
            remove
            {
                CMgdMapBookEventImpl evImpl = CMgdMapBookEventImpl.GetEventImpl(this.m_db);
                if (evImpl != (CMgdMapBookEventImpl)null)
                    evImpl.MapBookTileModified -= value;
                GC.KeepAlive((object)this);
            }
        }

        /// <summary>
        /// The event handler for the Map Book TreeNodeModified Event.
        /// </summary>
        public unsafe event MapBookTreeNodeModifiedEventHandler MapBookTreeNodeModified
        {
            add
            {
                CMgdMapBookEventImpl evImpl = CMgdMapBookEventImpl.GetEventImpl(this.m_db);
                if (evImpl != (CMgdMapBookEventImpl)null)
                    evImpl.MapBookTreeNodeModified += value;
                GC.KeepAlive((object)this);
            }
            remove
            {
                CMgdMapBookEventImpl evImpl = CMgdMapBookEventImpl.GetEventImpl(this.m_db);
                if (evImpl != (CMgdMapBookEventImpl)null)
                    evImpl.MapBookTreeNodeModified -= value;
                GC.KeepAlive((object)this);
            }
        }

        /// <summary>
        /// The event handler for the Map Book TileWillBeErased Event.
        /// </summary>
        public unsafe event MapBookTileWillBeErasedEventHandler MapBookTileWillBeErased
        {
            add
            {
                CMgdMapBookEventImpl evImpl = CMgdMapBookEventImpl.GetEventImpl(this.m_db);
                if (evImpl != (CMgdMapBookEventImpl)null)
                    evImpl.MapBookTileWillBeErased += value;
                GC.KeepAlive((object)this);
            }
            remove
            {
                CMgdMapBookEventImpl evImpl = CMgdMapBookEventImpl.GetEventImpl(this.m_db);
                if (evImpl != (CMgdMapBookEventImpl)null)
                    evImpl.MapBookTileWillBeErased -= value;
                GC.KeepAlive((object)this);
            }
        }

        /// <summary>
        /// Only the disposing path unhooks the Disposed handler, since that touches another managed
        /// object; the finalizer path goes straight to the base class.
        /// </summary>
        protected sealed override void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                try
                {
                    this.RemoveGoodByeHandler();
                }
                finally
                {
                    // Inside finally so base disposal still happens if unhooking throws.
                    base.Dispose(true);
                }
            }
            else
                base.Dispose(false);
        }
    }
}
