/*
 * Immutable argument objects, one class per event, that the Fire methods of the map book event
 * object pass to subscribers. Each stores what its constructor receives and returns it unchanged
 * through read-only properties; only the book modification flag is converted when read.
 */
using System;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.DatabaseServices;

namespace Autodesk.Gis.Map.MapBook
{
    public class MapBookAppendedEventArgs : EventArgs
    {
        private Book m_book;

        public MapBookAppendedEventArgs(Book book)
        {
            this.m_book = book;
        }

        public Book Book
        {
            get
            {
                return m_book;
            }
        }
    }

    /// <summary>
    /// The flag is stored as a raw uint and turned into MapBookModificationTypes only when read.
    /// </summary>
    public class MapBookModifiedEventArgs : EventArgs
    {
        private Book m_book;
        private uint m_flag;

        public MapBookModifiedEventArgs(Book book, uint flag)
        {
            this.m_book = book;
            this.m_flag = flag;
        }

        public Autodesk.Gis.Map.MapBook.Book Book
        {
            get
            {
                return m_book;
            }
        }

        public MapBookModificationTypes Flag
        {
            get
            {
                // The uint passes through int before the enum cast, so the enum gets the same bits
                // read as a signed value.
                return (MapBookModificationTypes)(int)m_flag;
            }
        }
    }

    public class MapBookErasedEventArgs : EventArgs
    {
        private Book m_book;
        private bool m_erased;

        /// <summary>
        /// The bool parameter is marshalled as a one-byte value, matching the getter's return.
        /// </summary>
        public MapBookErasedEventArgs(Book book, [MarshalAs(UnmanagedType.U1)] bool erased)
        {
            this.m_book = book;
            this.m_erased = erased;
        }

        public Autodesk.Gis.Map.MapBook.Book Book
        {
            get
            {
                return this.m_book;
            }
        }

        public bool Erased
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                return this.m_erased;
            }
        }
    }

    /// <summary>
    /// Same shape as MapBookErasedEventArgs but a separate type, so handlers of the two events
    /// cannot be swapped.
    /// </summary>
    public class MapBookWillBeErasedEventArgs : EventArgs
    {
        private Book m_book;
        private bool m_erased;

        public MapBookWillBeErasedEventArgs(Book book, [MarshalAs(UnmanagedType.U1)] bool erased)
        {
            this.m_book = book;
            this.m_erased = erased;
        }

        public Autodesk.Gis.Map.MapBook.Book Book
        {
            get
            {
                return m_book;
            }
        }

        public bool Erased
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                return m_erased;
            }
        }
    }

    /// <summary>
    /// Carries two ObjectIds, returned as OldBookId and NewBookId, rather than Book objects.
    /// </summary>
    public class MapBookSetCurrentEventArgs : EventArgs
    {
        private ObjectId m_oldId;
        private ObjectId m_newId;

        public MapBookSetCurrentEventArgs(ObjectId oldId, ObjectId newId)
        {
            this.m_oldId = oldId;
            this.m_newId = newId;
        }

        public ObjectId OldBookId
        {
            get
            {
                return m_oldId;
            }
        }

        public ObjectId NewBookId
        {
            get
            {
                return m_newId;
            }
        }
    }

    public class MapBookTileModifiedEventArgs : EventArgs
    {
        private Tile m_tile;
        private uint m_flag;

        public MapBookTileModifiedEventArgs(Tile tile, uint flag)
        {
            this.m_tile = tile;
            this.m_flag = flag;
        }

        public Autodesk.Gis.Map.MapBook.Tile Tile
        {
            get
            {
                return m_tile;
            }
        }

        /// <summary>
        /// Unlike MapBookModifiedEventArgs, the tile flag is returned as a raw uint with no enum
        /// conversion.
        /// </summary>
        public uint Flag
        {
            get
            {
                return m_flag;
            }
        }
    }

    public class MapBookTreeNodeModifiedEventArgs : EventArgs
    {
        private TreeNode m_node;
        private uint m_flag;

        public MapBookTreeNodeModifiedEventArgs(TreeNode node, uint flag)
        {
            this.m_node = node;
            this.m_flag = flag;
        }

        public TreeNode Node
        {
            get
            {
                return m_node;
            }
        }

        /// <summary>
        /// Also returned as a raw uint, with no enum conversion.
        /// </summary>
        public uint Flag
        {
            get
            {
                return m_flag;
            }
        }
    }

    /// <summary>
    /// Carries only the tile; it has no flag or erased value.
    /// </summary>
    public class MapBookTileWillBeErasedEventArgs : EventArgs
    {
        private Tile m_tile;

        public MapBookTileWillBeErasedEventArgs(Tile tile)
        {
            this.m_tile = tile;
        }

        public Autodesk.Gis.Map.MapBook.Tile Tile
        {
            get
            {
                return m_tile;
            }
        }
    }
}
