/*
 * Wraps a native query protocol extension as an RXObject and routes disposal through
 * DisposeInternal, along a managed path and an unmanaged path.
 */
namespace Autodesk.Gis.Map.PE {
    using System.Runtime.InteropServices;
    using Autodesk.AutoCAD.Runtime;

    [Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapQueryPE")]
    public partial class QueryPE : Autodesk.AutoCAD.Runtime.RXObject
    {
        private unsafe AcMapQueryPE* m_pDefaultPE;
        internal virtual unsafe AcMapQueryPE* GetImpObj()
        {
          { nint ptr = base.UnmanagedObject;
            void* retVal = (ptr).ToPointer();
            System.GC.KeepAlive(this);
          return (AcMapQueryPE*) retVal;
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
        /// With disposing true, DisposeInternal(true) runs only if not yet disposed, and
        /// base.Dispose(true) follows in finally; the return keeps the unmanaged branch from
        /// running. With false, DisposeInternal(false) runs, and base.Dispose(false) follows even
        /// on an exception.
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
