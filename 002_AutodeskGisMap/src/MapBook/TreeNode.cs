/*
 * Wraps a native map-book tile-set tree node in a disposable wrapper. The one-argument AddSibling
 * and AddChild forward to their two-argument overloads with false as the second argument, so
 * passing true requires calling those overloads directly.
 */
namespace Autodesk.Gis.Map.MapBook {
    using System.Runtime.InteropServices;
    using Autodesk.AutoCAD.Runtime;

    [Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapMbTileSet::AcMapTreeNode")]
    public sealed partial class TreeNode : Autodesk.AutoCAD.Runtime.DisposableWrapper
    {
        internal unsafe AcMapMbTileSet.AcMapTreeNode* GetImpObj()
        {
          { nint ptr = base.UnmanagedObject;
            void* retVal = (ptr).ToPointer();
            System.GC.KeepAlive(this);
          return (AcMapMbTileSet.AcMapTreeNode*) retVal;
          };
        }

        internal TreeNode(global::System.IntPtr unmanagedPointer, [MarshalAs(UnmanagedType.U1)]global::System.Boolean autoDelete)
            : base(unmanagedPointer, autoDelete)
        {
        }
        public void AddSibling(TreeNode sibling)
        {this.AddSibling(sibling, false);
        }
        public void AddChild(TreeNode child)
        {this.AddChild(child, false);
        }
    }
}
