/*
 * Presents a native name/value iterator as a non-generic IList of StringPair, where First is the
 * name and Second is the value. The native iterator is one shared cursor, driven by Rewind, Step,
 * Done and Get. The constructor walks it once to count entries, positional reads rewind it and
 * step to the index, and each enumerator rewinds it and steps forward. Because all these paths
 * move the same cursor, reading by index or starting a new enumeration during a foreach changes
 * what a running enumerator sees. Lookups by name go through Find; IndexOf, Insert, RemoveAt and
 * positional set throw NotSupportedException.
 */
namespace Autodesk.Gis.Map.ImportExport {
    using System.Runtime.InteropServices;
    using Autodesk.AutoCAD.Runtime;

    [Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapIENameValueIterator")]
    public sealed partial class NameValueCollection : Autodesk.AutoCAD.Runtime.DisposableWrapper, System.Collections.IList
    {
        /// <summary>
        /// m_nCount is counted in the constructor and kept in step by Add, Remove and Clear.
        /// </summary>
        private int m_nCount;
        internal unsafe AcMapIENameValueIterator* GetImpObj()
        {
          { nint ptr = base.UnmanagedObject;
            void* retVal = (ptr).ToPointer();
            System.GC.KeepAlive(this);
          return (AcMapIENameValueIterator*) retVal;
          };
        }

        /// <summary>
        /// Counts the entries by walking the cursor to its end. With three entries, the loop adds
        /// one and steps until Done, leaving m_nCount at 3 and the cursor past the last entry. An
        /// empty iterator returns at once with 0. Any exception disposes the wrapper and is
        /// rethrown.
        /// </summary>
        internal NameValueCollection(global::System.IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)]global::System.Boolean autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {try {
              {
              m_nCount = 0;
              Rewind();
              if (Done)
                {return;
                }
                do
                  {m_nCount = m_nCount + 1;
                    Step();
                  }
                while (!Done);
              return ;
                };
              }
            catch {
              base.Dispose(true);
              throw;
            };
        }
        /// <summary>
        /// Returns null rather than a lock object, and IsSynchronized reports false.
        /// </summary>
        object System.Collections.ICollection.SyncRoot{
            get {
                return null;
            }
        }
        bool System.Collections.ICollection.IsSynchronized{
            get {
              return false;
            }
        }
        bool System.Collections.IList.IsFixedSize{
            get {
              return false;
            }
        }
        bool System.Collections.IList.IsReadOnly{
            get {
              return false;
            }
        }
        /// <summary>
        /// Splits the pair into name and value and returns the result of the two-string Add. A null
        /// pair throws ArgumentNullException before native code is reached.
        /// </summary>
        public int Add(Autodesk.Gis.Map.Utilities.StringPair pair)
        {if (pair == null)
          {throw new global::System.ArgumentNullException();
          };
          global::System.String stringPair_SecondName = pair.Second;
          global::System.String stringPair_FirstName = pair.First;
          {global::System.Int32 retVal = this.Add(stringPair_FirstName, stringPair_SecondName);
            System.GC.KeepAlive(this);
          return (global::System.Int32)retVal;
          };
        }
        /// <summary>
        /// Casts to StringPair, so a value of any other type throws InvalidCastException. A null
        /// value reaches the typed Add and throws ArgumentNullException there.
        /// </summary>
        int System.Collections.IList.Add(object value)
        {
          return this.Add((Autodesk.Gis.Map.Utilities.StringPair)value);
        }
        /// <summary>
        /// A pair counts as present only when Find locates its First as a name and the value found
        /// compares equal to its Second. A matching name with a different value gives false.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public bool Contains(Autodesk.Gis.Map.Utilities.StringPair nameValuePair)
        {global::System.String retVal = null;
          if (nameValuePair == null)
            {throw new global::System.ArgumentNullException();
            };
          retVal = null;
          return this.Find(ref retVal, nameValuePair.First) && nameValuePair.Second.CompareTo(retVal) == 0;
        }
        [return: MarshalAs(UnmanagedType.U1)]
        bool System.Collections.IList.Contains(object value)
        {
          return this.Contains((Autodesk.Gis.Map.Utilities.StringPair)value);
        }
        internal int IndexOf(Autodesk.Gis.Map.Utilities.StringPair value)
        {throw new global::System.NotSupportedException();
        }
        int System.Collections.IList.IndexOf(object value)
        {throw new global::System.NotSupportedException();
        }
        internal void Insert( int index, Autodesk.Gis.Map.Utilities.StringPair value)
        {throw new global::System.NotSupportedException();
        }
        void System.Collections.IList.Insert(int index, object value)
        {throw new global::System.NotSupportedException();
        }
        /// <summary>
        /// Removal through IList casts the argument to string and removes by name, so passing a
        /// StringPair throws InvalidCastException.
        /// </summary>
        void System.Collections.IList.Remove(object value)
        {
          this.Remove((global::System.String)value);
        }
        /// <summary>
        /// Forwards to get_Item and set_Item. Because set_Item always throws NotSupportedException,
        /// assigning through IList fails once the cast succeeds.
        /// </summary>
        object System.Collections.IList.this[ int i ] {
            get {
                return this.get_Item(i);
            }
            set {
                this.set_Item(i, (Autodesk.Gis.Map.Utilities.StringPair)value);
            }
        }
        void System.Collections.IList.RemoveAt(int index)
        {throw new global::System.NotSupportedException();
        }
        /// <summary>
        /// Reaches position i by rewinding and stepping i times, so each read costs O(i) and moves
        /// the shared cursor. For i = 2 the loop steps twice, and for i = 0 no step is taken. The
        /// range check admits i == Count, which steps past the last entry and then throws
        /// InvalidOperationException at the Done test. A negative or larger index throws
        /// ArgumentOutOfRangeException. A failed Get yields null.
        /// </summary>
        public Autodesk.Gis.Map.Utilities.StringPair get_Item(int i)
        {global::System.String name = null;
          global::System.String value = null;
          name = null;
          value = null;
          if (i >= 0 && i <= this.Count)
            {global::System.Int32 size = i;
              this.Rewind();
              if (i > 0)
                {do
                    {this.Step();
                      size = size - 1;
                    }
                  while (size > 0);
                };
              if (this.Done)
                {throw new global::System.InvalidOperationException();
                };
              name = null;
              value = null;
              Autodesk.Gis.Map.Utilities.StringPair pair = null;
              if (this.Get(ref name, ref value))
                {pair = new Autodesk.Gis.Map.Utilities.StringPair(name, value);
                };
              return pair;
            };
          throw new global::System.ArgumentOutOfRangeException();
        }
        public void set_Item(int i, Autodesk.Gis.Map.Utilities.StringPair value)
        {throw new global::System.NotSupportedException();
        }
        /// <summary>
        /// IndexerName makes this string indexer compile under the name ItemEnum instead of the
        /// default Item.
        /// </summary>
        [System.Runtime.CompilerServices.IndexerName("ItemEnum")]
        public Autodesk.Gis.Map.Utilities.StringPair this[ string name] {
            // Looks the name up with Find and returns a new pair of the name and its value, or
            // null when the name is absent. A null name throws ArgumentNullException.
            get {
              global::System.String retVal = null;
              if (name == null)
                {throw new global::System.ArgumentNullException();
                };
              retVal = null;
              Autodesk.Gis.Map.Utilities.StringPair pair = null;
              if (this.Find(ref retVal, name))
                {pair = new Autodesk.Gis.Map.Utilities.StringPair(name, retVal);
                };
              return pair;
            }
            // Accepts only a pair whose First equals the indexed name under CompareTo, then
            // updates its value through Set. A null name or a different First throws
            // ArgumentException. For example, this["a"] = ("a", "1") sets a to 1, while ("b", "1")
            // throws.
            set {
                if (name != null && name.CompareTo(value.First) == 0)
                  {global::System.String stringPair_SecondName = value.Second;
                    global::System.String stringPair_FirstName = value.First;
                    {this.Set(stringPair_FirstName, stringPair_SecondName);
                      System.GC.KeepAlive(this);
                    };
                  }
                else
                  {throw new global::System.ArgumentException();
                  };
            }
        }
        /// <summary>
        /// Returns the stored count without walking the native cursor.
        /// </summary>
        public int Count {
            get {
                return this.m_nCount;
            }
        }
        /// <summary>
        /// True exactly when Find locates the name; the value Find returns is discarded.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public bool HasName(string name)
        {global::System.String retVal = null;
          global::System.Boolean retVal2;
          if (name == null)
            {throw new global::System.ArgumentNullException();
            };
          retVal = null;
          if (this.Find(ref retVal, name))
            {retVal2 = true;
            }
          else
            {retVal2 = false;
            };
          return retVal2;
        }
        public global::System.Collections.IEnumerator GetEnumerator()
        {
          return new NameValueCollection.PairEnumerator(this);
        }
        /// <summary>
        /// This enumerator keeps no position of its own, only two flags. The position is the host's
        /// native cursor, so Current reads whatever entry that cursor is on.
        /// </summary>
        private sealed class PairEnumerator : global::System.Collections.IEnumerator
        {
            private bool m_bBeforeFirst;
            private bool m_bOutOfRange;
            private NameValueCollection m_pHost;
            internal PairEnumerator(NameValueCollection host)
            {this.m_pHost = host;
              this.Reset();
            }
            /// <summary>
            /// Throws InvalidOperationException before the first MoveNext and after the end.
            /// Otherwise it returns the pair at the cursor, or null when Get fails.
            /// </summary>
            public object Current {
                get {
                    global::System.String name = null;
                  global::System.String value = null;
                  name = null;
                  value = null;
                  if (this.m_bOutOfRange || this.m_bBeforeFirst)
                    {throw new global::System.InvalidOperationException();
                    };
                  name = null;
                  value = null;
                  Autodesk.Gis.Map.Utilities.StringPair pair = null;
                  if (this.m_pHost.Get(ref name, ref value))
                    {pair = new Autodesk.Gis.Map.Utilities.StringPair(name, value);
                    };
                  System.GC.KeepAlive(this);
                  return pair;
                }
            }
            /// <summary>
            /// The first call does not step, because Rewind already placed the cursor on the first
            /// entry; it only checks Done, which is true for an empty collection. Each later call
            /// steps once and reports whether an entry remains. Once past the end, further calls
            /// return false without stepping.
            /// </summary>
            [return: MarshalAs(UnmanagedType.U1)]
            public bool MoveNext()
            {if (this.m_bBeforeFirst)
                {this.m_bBeforeFirst = false;
                  if (this.m_pHost.Done)
                    {this.m_bOutOfRange = true;
                      return false;
                    };
                  return true;
                };
              if (this.m_bOutOfRange)
                {return false;
                };
              this.m_pHost.Step();
              if (!this.m_pHost.Done)
                {System.GC.KeepAlive(this);
                  return true;
                };
              this.m_bOutOfRange = true;
              return false;
            }
            /// <summary>
            /// Rewinds the host cursor and returns both flags to the before-first state. The
            /// constructor calls this, so creating an enumerator also rewinds the host.
            /// </summary>
            public void Reset()
            {this.m_bBeforeFirst = true;
              this.m_bOutOfRange = false;
              this.m_pHost.Rewind();
              System.GC.KeepAlive(this);
            }
        }

    }
}
