/*
 * Wraps the native export class mapping, and presents a native expression-target iterator as a
 * non-generic IList of StringPair, where First is an expression name and Second is its target. As
 * in the name/value collection, the list is one native cursor driven by Rewind, Step, Done and
 * Get. The constructor counts by walking it, positional reads rewind and step, and enumerators
 * rewind and step the same cursor. Lookups key on the target: Find is given the target and returns
 * the name, so Contains, the string indexer and HasTarget all search by Second.
 */
namespace Autodesk.Gis.Map.ImportExport {
    using System.Runtime.InteropServices;
    using Autodesk.AutoCAD.Runtime;

    [Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapIEExportClassMapping")]
    public sealed class ExportClassMapping : Autodesk.AutoCAD.Runtime.DisposableWrapper
    {
        internal unsafe AcMapIEExportClassMapping* GetImpObj()
        {
          { nint ptr = base.UnmanagedObject;
            void* retVal = (ptr).ToPointer();
            System.GC.KeepAlive(this);
          return (AcMapIEExportClassMapping*) retVal;
          };
        }

        internal ExportClassMapping(global::System.IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)]global::System.Boolean autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {
        }
    }
    [Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapIEExpressionTargetIterator")]
    public sealed partial class ExpressionTargetCollection : Autodesk.AutoCAD.Runtime.DisposableWrapper, System.Collections.IList
    {
        /// <summary>
        /// Count is worked out once in the constructor and kept in step by Add, Remove and Clear; Set
        /// changes no count.
        /// </summary>
        private int m_nCount;
        internal unsafe AcMapIEExpressionTargetIterator* GetImpObj()
        {
          { nint ptr = base.UnmanagedObject;
            void* retVal = (ptr).ToPointer();
            System.GC.KeepAlive(this);
          return (AcMapIEExpressionTargetIterator*) retVal;
          };
        }

        /// <summary>
        /// Counts entries with one full walk: Rewind, then add one and Step until Done. Two targets
        /// give m_nCount 2 and leave the cursor at the end, and an empty iterator keeps 0. On any
        /// exception, the wrapper is disposed and the exception rethrown.
        /// </summary>
        internal ExpressionTargetCollection(global::System.IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)]global::System.Boolean autoDelete)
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
        /// SyncRoot is null and IsSynchronized is false, so this class offers no lock object for
        /// callers.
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
        /// Passes First and Second as two strings to the two-string Add and returns its result. A
        /// null pair throws ArgumentNullException.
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
        /// Casts to StringPair, so any other type throws InvalidCastException, and null then throws
        /// ArgumentNullException in the typed Add.
        /// </summary>
        int System.Collections.IList.Add(object value)
        {
          return this.Add((Autodesk.Gis.Map.Utilities.StringPair)value);
        }
        internal int IndexOf(Autodesk.Gis.Map.Utilities.StringPair value)
        {throw new global::System.NotSupportedException();
        }
        int System.Collections.IList.IndexOf(object value)
        {throw new global::System.NotSupportedException();
        }
        /// <summary>
        /// Both Insert overloads throw NotSupportedException; entries are added through Add.
        /// </summary>
        private void Insert( int index, Autodesk.Gis.Map.Utilities.StringPair value)
        {throw new global::System.NotSupportedException();
        }
        void System.Collections.IList.Insert(int index, object value)
        {throw new global::System.NotSupportedException();
        }
        /// <summary>
        /// IList removal casts the argument to string and removes by that string, so a StringPair
        /// argument throws InvalidCastException.
        /// </summary>
        void System.Collections.IList.Remove(object value)
        {
          this.Remove((global::System.String)value);
        }
        /// <summary>
        /// Forwards to the integer indexer, whose setter always throws NotSupportedException, so
        /// assignment fails after the cast succeeds.
        /// </summary>
        object System.Collections.IList.this[int i] {
            get {
                return this[i];
            }
            set {
                this[i] = (Autodesk.Gis.Map.Utilities.StringPair)value;
            }
        }
        void System.Collections.IList.RemoveAt(int index)
        {throw new global::System.NotSupportedException();
        }
        /// <summary>
        /// Looks up value.Second as a target and matches only if the name Find returns compares
        /// equal to value.First. This is the reverse of the key order in the name/value
        /// collection's Contains.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public bool Contains(Autodesk.Gis.Map.Utilities.StringPair value)
        {global::System.String first = null;
          if (value == null)
            {throw new global::System.ArgumentNullException();
            };
          first = null;
          return this.Find(ref first, value.Second) && value.First.CompareTo(first) == 0;
        }
        [return: MarshalAs(UnmanagedType.U1)]
        bool System.Collections.IList.Contains(object value)
        {
          return this.Contains((Autodesk.Gis.Map.Utilities.StringPair)value);
        }
        /// <summary>
        /// The getter gives Find the target and lets it fill in the name, returning a pair (name,
        /// target), or null when the target is absent. A null target throws ArgumentNullException.
        /// </summary>
        public Autodesk.Gis.Map.Utilities.StringPair this [ string target] {
            get {
              global::System.String first = null;
              if (target == null)
                {throw new global::System.ArgumentNullException();
                };
              first = null;
              Autodesk.Gis.Map.Utilities.StringPair pair = null;
              if (this.Find(ref first, target))
                {pair = new Autodesk.Gis.Map.Utilities.StringPair(first, target);
                };
              return pair;
            }
            set {
                // Accepts only a pair whose Second equals the indexed target, then maps that
                // target to the pair's First through Set. For example, this["t"] = ("expr", "t")
                // is applied, while ("expr", "u") throws ArgumentException, as does a null target.
                if (target != null && target.CompareTo(value.Second) == 0)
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
        /// The positional read rewinds and steps i times, so i = 3 steps three times and moves the
        /// shared cursor. i == Count passes the range check but leaves Done true, and throws
        /// InvalidOperationException. An index below 0 or above Count throws
        /// ArgumentOutOfRangeException. The result is (name, target), or null when Get fails.
        /// </summary>
        public Autodesk.Gis.Map.Utilities.StringPair this [ int i] {
            get {
                global::System.String name = null;
                global::System.String target = null;
              name = null;
              target = null;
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
                  target = null;
                  Autodesk.Gis.Map.Utilities.StringPair pair = null;
                  if (this.Get(ref name, ref target))
                    {pair = new Autodesk.Gis.Map.Utilities.StringPair(name, target);
                    };
                  return pair;
                };
              throw new global::System.ArgumentOutOfRangeException();
            }
            set {
                // Positional assignment is not supported; entries are changed by target through
                // the string indexer.
                throw new global::System.NotSupportedException();
            }
        }
        /// <summary>
        /// Returns the stored count; it is not recounted from the native cursor.
        /// </summary>
        public int Count {
            get {
                return this.m_nCount;
            }
        }
        /// <summary>
        /// True exactly when Find locates the target; the name Find returns is discarded.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public bool HasTarget(string target)
        {global::System.String name = null;
          global::System.Boolean retVal;
          if (target == null)
            {throw new global::System.ArgumentNullException();
            };
          name = null;
          if (this.Find(ref name, target))
            {retVal = true;
            }
          else
            {retVal = false;
            };
          return retVal;
        }
        public global::System.Collections.IEnumerator GetEnumerator()
        {
          return new ExpressionTargetCollection.PairEnumerator(this);
        }
        /// <summary>
        /// Holds only before-first and past-end flags. The current position is the host's native
        /// cursor, which positional reads and other enumerators also move.
        /// </summary>
        private sealed class PairEnumerator : global::System.Collections.IEnumerator
        {
            private bool m_bBeforeFirst;
            private bool m_bOutOfRange;
            private ExpressionTargetCollection m_pHost;
            internal PairEnumerator(ExpressionTargetCollection host)
            {this.m_pHost = host;
              this.Reset();
            }
            /// <summary>
            /// Valid only after a successful MoveNext and before the end; otherwise it throws
            /// InvalidOperationException. It builds the pair from Get's two outputs in order, or
            /// returns null when Get fails.
            /// </summary>
            public object Current {
                get {
                    global::System.String target = null;
                  global::System.String name = null;
                  target = null;
                  name = null;
                  if (this.m_bOutOfRange || this.m_bBeforeFirst)
                    {throw new global::System.InvalidOperationException();
                    };
                  target = null;
                  name = null;
                  Autodesk.Gis.Map.Utilities.StringPair pair = null;
                  if (this.m_pHost.Get(ref target, ref name))
                    {pair = new Autodesk.Gis.Map.Utilities.StringPair(target, name);
                    };
                  System.GC.KeepAlive(this);
                  return pair;
                }
            }
            /// <summary>
            /// The first call checks Done without stepping, because Reset's Rewind already points
            /// at the first entry; for an empty list it sets the past-end flag and returns false.
            /// Each later call steps once. After the end, it returns false without touching the
            /// cursor.
            /// </summary>
            [return: MarshalAs(UnmanagedType.U1)]
            public bool MoveNext()
            {if (this.m_bBeforeFirst)
                {this.m_bBeforeFirst = false;
                  this.m_bOutOfRange = this.m_pHost.Done;
                  return !this.m_bOutOfRange;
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
            /// Rewinds the host and resets both flags to the before-first state. The constructor
            /// runs this, so each new enumerator restarts the shared cursor.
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
