/*
 * Wraps native display-management objects for managed use: MapManager is a dictionary over the
 * native map manager, and MapEnumerator walks the native map iterator it returns. Both reach their
 * native object by turning UnmanagedObject into a typed pointer in GetImpObj.
 * MapManager.GetEnumerator gets a new iterator from CMapDMMapManager.mapGetEnumerator and wraps it
 * with autoDelete true, and the non-generic IDictionary and IEnumerable paths route to that same
 * method. A MapEnumerator cannot be reset.
 */
using System;

namespace Autodesk.Gis.Map.DisplayManagement
{
    [Autodesk.AutoCAD.Runtime.Wrapper("AcMapDMMapIterator")]
    public sealed unsafe partial class MapEnumerator : Autodesk.AutoCAD.Runtime.DisposableWrapper, System.Collections.IDictionaryEnumerator
    {
        internal AcMapDMMapIterator *GetImpObj()
        {
               IntPtr unmanagedPointer = UnmanagedObject;
              void* ptr = unmanagedPointer.ToPointer();
              GC.KeepAlive(this);
              return (AcMapDMMapIterator*)ptr;
        }

        bool m_bBeforeFirst = true;
        protected internal MapEnumerator(IntPtr unmanagedObjPtr, bool autoDelete) : base(unmanagedObjPtr, autoDelete)
        {
        }

        object System.Collections.IDictionaryEnumerator.Key
        {
            get
            {
                return Key;
            }
        }
        object System.Collections.IDictionaryEnumerator.Value
        {
            get
            {
                return Value;
            }
        }
        /// <summary>
        /// Built from the Key and Value members, so it reflects the enumerator's current position.
        /// </summary>
        System.Collections.DictionaryEntry System.Collections.IDictionaryEnumerator.Entry
        {
            get
            {
                System.Collections.DictionaryEntry dicE = new System.Collections.DictionaryEntry(Key, Value);
                GC.KeepAlive(this);
                return dicE;
            }
        }

        /// <summary>
        /// Reset always throws InvalidOperationException, so walking the maps again requires a new
        /// enumerator from GetEnumerator.
        /// </summary>
        protected internal void Reset()
        {
            throw new System.InvalidOperationException();
        }

        void System.Collections.IEnumerator.Reset()
        {
            Reset();
        }

       /// <summary>
       /// Holds the same Key and Value as the IDictionaryEnumerator entry, packaged as an AutoCAD
       /// DBDictionaryEntry.
       /// </summary>
       public Autodesk.AutoCAD.DatabaseServices.DBDictionaryEntry Entry
        {
                get
                {
                    Autodesk.AutoCAD.DatabaseServices.DBDictionaryEntry dicE = new Autodesk.AutoCAD.DatabaseServices.DBDictionaryEntry(Key, Value);
                    GC.KeepAlive(this);
                    return dicE;
                }
        }
    }

    [Autodesk.AutoCAD.Runtime.Wrapper("AcMapDMMapManager")]
    unsafe public class MapManager : Autodesk.AutoCAD.DatabaseServices.DictionaryWithDefaultDictionary, System.Collections.IDictionary
    {
        /// <summary>
        /// Throws NotSupportedException for any arguments.
        /// </summary>
        private void CopyTo(Map[] map, int index)
        {
            throw new NotSupportedException();
        }

        internal new virtual AcMapDMMapManager *GetImpObj()
        {
            IntPtr unmanagedPointer = UnmanagedObject;
            void* ptr = unmanagedPointer.ToPointer();
            GC.KeepAlive(this);
            return (AcMapDMMapManager*)ptr;
        }

        protected internal MapManager(IntPtr unmanagedObjPtr, bool autoDelete) : base(unmanagedObjPtr, autoDelete)
        {
        }

        public new virtual MapEnumerator GetEnumerator()
        {
            IntPtr obj;
            obj = ((IntPtr)CMapDMMapManager.mapGetEnumerator(GetImpObj()));
            // Passing true gives the wrapper ownership of the native iterator, so disposing the
            // enumerator deletes it.
            MapEnumerator copy = new MapEnumerator(obj, true);
            GC.KeepAlive(this);
            return copy;
        }

        /// <summary>
        /// Converts the native unsigned count to int with an unchecked cast, so a count above
        /// int.MaxValue would come back negative.
        /// </summary>
        public int MapCount
        {
            get
            {
                uint ret_val;
                ret_val = CMapDMMapManager.mapCount(GetImpObj());
                GC.KeepAlive(this);
                return (int)ret_val;
            }
        }

        System.Collections.IDictionaryEnumerator System.Collections.IDictionary.GetEnumerator()
        {
            return GetEnumerator();
        }


        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            // Casts to IDictionary to reach the explicit implementation above, which returns the
            // same MapEnumerator as the public method.
            return ((System.Collections.IDictionary)this).GetEnumerator();
        }
    }
}
