/*
 * Wraps a native geometry protocol extension as an RXObject and splits disposal into a managed
 * path and an unmanaged path, both going through DisposeInternal.
 */
namespace Autodesk.Gis.Map.PE {
    using System.Runtime.InteropServices;
    using Autodesk.AutoCAD.Runtime;

    [Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapGeometryPE")]
    public partial class GeometryPE : Autodesk.AutoCAD.Runtime.RXObject
    {
        private unsafe AcMapGeometryPE* m_pDefaultPE;
        internal virtual unsafe AcMapGeometryPE* GetImpObj()
        {
          { nint ptr = base.UnmanagedObject;
            void* retVal = (ptr).ToPointer();
            System.GC.KeepAlive(this);
          return (AcMapGeometryPE*) retVal;
          };
        }

        private void DisposeManaged()
        {if (!(base.IsDisposed))
          {this.DisposeInternal(true);
          };
        }
        private void DisposeUnmanaged()
        {this.DisposeInternal(false);
        }
        /// <summary>
        /// With disposing true, DisposeInternal(true) runs only if the wrapper is not yet disposed;
        /// base.Dispose(true) then runs in finally, and the return skips the unmanaged branch. With
        /// false, DisposeInternal(false) runs unconditionally, and base.Dispose(false) follows even
        /// if it throws.
        /// </summary>
        protected override void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {if (disposing)
          {try {
                this.DisposeManaged();
                return;
                }
              finally
                {base.Dispose(true);
                };
            }
          try {
              this.DisposeUnmanaged();
              }
            finally
              {base.Dispose(false);
              };
        }
    }
}
