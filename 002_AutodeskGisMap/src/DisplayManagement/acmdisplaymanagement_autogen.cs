/*
 * Wraps three native display-management objects as managed AutoCAD objects: a thematic table
 * annotation item, a thematic table row and a thematic style. Each class gets its typed native
 * pointer by casting the pointer held by its base in GetImpObj, and its native calls go through
 * Module1 with that pointer. ThematicTableRow keeps eleven ObjectId values on the managed side.
 * Its constructor runs Initialize, which resets the native row and sets each id to ObjectId.Null.
 * After that, the internal setters fill the ids in for the read-only properties to return.
 */
namespace Autodesk.Gis.Map.DisplayManagement {
    using System.Runtime.InteropServices;
    using Autodesk.AutoCAD.Runtime;
    using Autodesk.AutoCAD.DatabaseServices;

    [Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapDMThematicTableItemAnnotation")]
    public class ThematicTableItemAnnotation : Autodesk.AutoCAD.DatabaseServices.DBObject
    {
        /// <summary>
        /// Reads the pointer held by the base wrapper and casts it to the native annotation type.
        /// KeepAlive keeps this wrapper reachable until the pointer has been read, so finalization
        /// cannot release the native object during the call. The method is virtual, so a derived
        /// wrapper can override it.
        /// </summary>
        internal virtual unsafe AcMapDMThematicTableItemAnnotation* GetImpObj()
        {
          { nint ptr = base.UnmanagedObject;
            void* retVal = (ptr).ToPointer();
            System.GC.KeepAlive(this);
          return (AcMapDMThematicTableItemAnnotation*) retVal;
          };
        }
        /// <summary>
        /// Passes the pointer and the autoDelete flag unchanged to DBObject; autoDelete is
        /// marshalled as a one-byte boolean.
        /// </summary>
        protected internal ThematicTableItemAnnotation(global::System.IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)]global::System.Boolean autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {
        }
        /// <summary>
        /// Copies the state of other into this object in native code by passing both native
        /// pointers to Module1.ThematicTableItemAnnotationAssign. A null other throws
        /// NullReferenceException at other.GetImpObj(), before any native call is made.
        /// </summary>
        public unsafe void Assign(ThematicTableItemAnnotation other)
        {
          { AcMapDMThematicTableItemAnnotation* ip = GetImpObj();
            AcMapDMThematicTableItemAnnotation* arg1 = other.GetImpObj();
              Module1.ThematicTableItemAnnotationAssign(ip, arg1);
            // KeepAlive after the native call keeps this wrapper, and so its native object,
            // reachable until the copy has returned.
            System.GC.KeepAlive(this);
          };
        }
        /// <summary>
        /// Hashes by native address, so two wrappers over the same native object give the same
        /// hash. The pointer is cast to int, so in a 64-bit process only the low 32 bits are kept
        /// and different objects can share a hash.
        /// </summary>
        public override int GetHashCode()
        {
          { int retVal = (int) (nint) base.UnmanagedObject;
            System.GC.KeepAlive(this);
          return retVal;
          }
        }

    }

    [Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapDMThematicTableRow")]
    public class ThematicTableRow : Autodesk.AutoCAD.Runtime.DisposableWrapper
    {
        /// <summary>
        /// These eleven ObjectIds are cached per cell item of the row and exist only on the managed
        /// side. Initialize clears them and the internal Set methods below write them.
        /// </summary>
        private Autodesk.AutoCAD.DatabaseServices.ObjectId _cellItemDataValueId;
        private Autodesk.AutoCAD.DatabaseServices.ObjectId _cellItemLegendTextId;
        private Autodesk.AutoCAD.DatabaseServices.ObjectId _cellItemColorId;
        private Autodesk.AutoCAD.DatabaseServices.ObjectId _cellItemLinestyleId;
        private Autodesk.AutoCAD.DatabaseServices.ObjectId _cellItemBlockId;
        private Autodesk.AutoCAD.DatabaseServices.ObjectId _cellItemTextId;
        private Autodesk.AutoCAD.DatabaseServices.ObjectId _cellItemHatchId;
        private Autodesk.AutoCAD.DatabaseServices.ObjectId _cellItemLinetypeId;
        private Autodesk.AutoCAD.DatabaseServices.ObjectId _cellItemLineweightId;
        private Autodesk.AutoCAD.DatabaseServices.ObjectId _cellItemPlotstyleId;
        private Autodesk.AutoCAD.DatabaseServices.ObjectId _cellItemAnnotationId;
        internal virtual unsafe AcMapDMThematicTableRow* GetImpObj()
        {
          { nint ptr = base.UnmanagedObject;
            void* retVal = (ptr).ToPointer();
            System.GC.KeepAlive(this);
          return (AcMapDMThematicTableRow*) retVal;
          };
        }
        /// <summary>
        /// Each internal setter only stores the id in its field and passes nothing to the native
        /// row, so the matching property returns that id until Initialize runs again.
        /// </summary>
        internal void SetCellItemDataValueId(Autodesk.AutoCAD.DatabaseServices.ObjectId cellId)
        {
            {
              this._cellItemDataValueId = cellId;
            };
        }
        internal void SetCellItemLegendTextId( Autodesk.AutoCAD.DatabaseServices.ObjectId cellId)
        {
            {
              this._cellItemLegendTextId = cellId;
            };
        }
        internal void SetCellItemColorId( Autodesk.AutoCAD.DatabaseServices.ObjectId cellId)
        {
            {
              this._cellItemColorId = cellId;
            };
        }
        internal void SetCellItemLinestyleId( Autodesk.AutoCAD.DatabaseServices.ObjectId cellId)
        {
            {
              this._cellItemLinestyleId = cellId;
            };
        }
        internal void SetCellItemBlockId( Autodesk.AutoCAD.DatabaseServices.ObjectId cellId)
        {
            {
              this._cellItemBlockId = cellId;
            };
        }
        internal void SetCellItemTextId( Autodesk.AutoCAD.DatabaseServices.ObjectId cellId)
        {
            {
              this._cellItemTextId = cellId;
            };
        }
        internal void SetCellItemHatchId( Autodesk.AutoCAD.DatabaseServices.ObjectId cellId)
        {
            {
              this._cellItemHatchId = cellId;
            };
        }
        internal void SetCellItemLinetypeId( Autodesk.AutoCAD.DatabaseServices.ObjectId cellId)
        {
            {
              this._cellItemLinetypeId = cellId;
            };
        }
        internal void SetCellItemLineweightId( Autodesk.AutoCAD.DatabaseServices.ObjectId cellId)
        {
            {
              this._cellItemLineweightId = cellId;
            };
        }
        internal void SetCellItemPlotstyleId( Autodesk.AutoCAD.DatabaseServices.ObjectId cellId)
        {
            {
              this._cellItemPlotstyleId = cellId;
            };
        }
        internal void SetCellItemAnnotationId( Autodesk.AutoCAD.DatabaseServices.ObjectId cellId)
        {
            {
              this._cellItemAnnotationId = cellId;
            };
        }
        /// <summary>
        /// Runs Initialize as part of construction. If it throws, the wrapper is disposed before
        /// the exception is rethrown, so a caller never receives a half-initialised row.
        /// </summary>
        protected internal ThematicTableRow(global::System.IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)]global::System.Boolean autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {try {
              this.Initialize();
              return ;
              }
            catch {
              base.Dispose(true);
              throw;
            };
        }
        /// <summary>
        /// Public and callable again at any time. It first resets the native row through
        /// Module1.ThematicTableRowInitialize, then sets all eleven cached ids to ObjectId.Null, so
        /// any ids stored earlier through the setters are lost.
        /// </summary>
        public unsafe void Initialize()
        {
          { AcMapDMThematicTableRow* ip = GetImpObj();
            Module1.ThematicTableRowInitialize(ip);
 Autodesk.AutoCAD.DatabaseServices.ObjectId targ1 = Autodesk.AutoCAD.DatabaseServices.ObjectId.Null;
              this._cellItemDataValueId = targ1;
 Autodesk.AutoCAD.DatabaseServices.ObjectId targ2 = Autodesk.AutoCAD.DatabaseServices.ObjectId.Null;
              this._cellItemLegendTextId = targ2;
 Autodesk.AutoCAD.DatabaseServices.ObjectId targ3 = Autodesk.AutoCAD.DatabaseServices.ObjectId.Null;
              this._cellItemColorId = targ3;
 Autodesk.AutoCAD.DatabaseServices.ObjectId targ4 = Autodesk.AutoCAD.DatabaseServices.ObjectId.Null;
              this._cellItemLinestyleId = targ4;
 Autodesk.AutoCAD.DatabaseServices.ObjectId targ5 = Autodesk.AutoCAD.DatabaseServices.ObjectId.Null;
              this._cellItemBlockId = targ5;
 Autodesk.AutoCAD.DatabaseServices.ObjectId targ6 = Autodesk.AutoCAD.DatabaseServices.ObjectId.Null;
              this._cellItemTextId = targ6;
 Autodesk.AutoCAD.DatabaseServices.ObjectId targ7 = Autodesk.AutoCAD.DatabaseServices.ObjectId.Null;
              this._cellItemHatchId = targ7;
 Autodesk.AutoCAD.DatabaseServices.ObjectId targ8 = Autodesk.AutoCAD.DatabaseServices.ObjectId.Null;
              this._cellItemLinetypeId = targ8;
 Autodesk.AutoCAD.DatabaseServices.ObjectId targ9 = Autodesk.AutoCAD.DatabaseServices.ObjectId.Null;
              this._cellItemLineweightId = targ9;
 Autodesk.AutoCAD.DatabaseServices.ObjectId targ10 = Autodesk.AutoCAD.DatabaseServices.ObjectId.Null;
              this._cellItemPlotstyleId = targ10;
 Autodesk.AutoCAD.DatabaseServices.ObjectId targ11 = Autodesk.AutoCAD.DatabaseServices.ObjectId.Null;
              this._cellItemAnnotationId = targ11;
                System.GC.KeepAlive(this);
          };
        }
        /// <summary>
        /// Like the other ten id properties below, this getter reads only a cached field and never
        /// queries native code. Each returns ObjectId.Null for any cell item whose setter has not
        /// been called since the last Initialize.
        /// </summary>
        public Autodesk.AutoCAD.DatabaseServices.ObjectId DataValue
        {get {
                return this._cellItemDataValueId;
            }
        }
        public Autodesk.AutoCAD.DatabaseServices.ObjectId LegendText
        {get {
                return this._cellItemLegendTextId;
            }
        }
        public Autodesk.AutoCAD.DatabaseServices.ObjectId Color
        {get {
                return this._cellItemColorId;
            }
        }
        public Autodesk.AutoCAD.DatabaseServices.ObjectId Linestyle
        {get {
                return this._cellItemLinestyleId;
            }
        }
        public Autodesk.AutoCAD.DatabaseServices.ObjectId Block
        {get {
                return this._cellItemBlockId;
            }
        }
        public Autodesk.AutoCAD.DatabaseServices.ObjectId Text
        {get {
                return this._cellItemTextId;
            }
        }
        public Autodesk.AutoCAD.DatabaseServices.ObjectId Hatch
        {get {
                return this._cellItemHatchId;
            }
        }
        public Autodesk.AutoCAD.DatabaseServices.ObjectId Linetype
        {get {
                return this._cellItemLinetypeId;
            }
        }
        public Autodesk.AutoCAD.DatabaseServices.ObjectId Lineweight
        {get {
                return this._cellItemLineweightId;
            }
        }
        public Autodesk.AutoCAD.DatabaseServices.ObjectId Plotstyle
        {get {
                return this._cellItemPlotstyleId;
            }
        }
        public Autodesk.AutoCAD.DatabaseServices.ObjectId Annotation
        {get {
                return this._cellItemAnnotationId;
            }
        }
    }
    [Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapDMThematicStyle")]
    public class ThematicStyle : Style
    {
        /// <summary>
        /// Unlike the two GetImpObj methods above, this one is not virtual; it casts the base
        /// pointer to the native thematic style type.
        /// </summary>
        internal unsafe AcMapDMThematicStyle* GetImpObj()
        {
          { nint ptr = base.UnmanagedObject;
            void* retVal = (ptr).ToPointer();
            System.GC.KeepAlive(this);
          return (AcMapDMThematicStyle*) retVal;
          };
        }

        /// <summary>
        /// Passes the pointer and autoDelete straight to Style and adds no managed state.
        /// </summary>
        protected internal ThematicStyle(global::System.IntPtr unmanagedPointer, [MarshalAs(UnmanagedType.U1)]global::System.Boolean autoDelete)
            : base(unmanagedPointer, autoDelete)
        {
        }
    }
}
