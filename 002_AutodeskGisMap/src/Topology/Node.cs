/*
 * Wraps a native topology node, exposing its edges, whether it may be moved, and a resistance
 * value. Each member reaches the node through the base Element's native pointer cast to the node
 * type and makes one native call. GetEdges and the setters hand the native result to
 * Interop.CheckMapError.
 */
using System;
using System.Runtime.InteropServices;
using Autodesk.Gis.Map.Project;
using Autodesk.AutoCAD.Runtime;
using Autodesk.Gis.Map.Styles;

namespace Autodesk.Gis.Map.Topology
{
    [Wrapper("AcMapTopoNode")]
    public sealed class Node : Element
    {
        unsafe internal AcMapTopoNode* GetImpObj()
        {
            return (AcMapTopoNode*)base.GetImpObj();
        }
        internal Node(IntPtr unmanagedObjPtr, bool autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {
        }
        /// <summary>
        /// Creates an empty HalfEdgeCollection, lets the native node fill it through the
        /// collection's native pointer, and returns it; each call makes a new collection.
        /// </summary>
        public unsafe HalfEdgeCollection GetEdges()
        {
            HalfEdgeCollection coll = new HalfEdgeCollection();
            Interop.CheckMapError((int)this.GetImpObj()->GetEdges((HalfEdgeCollectionImp*)coll.GetImpObj()));
            System.GC.KeepAlive(this);
            return coll;
        }
        public unsafe bool Moveable
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool ret_val = this.GetImpObj()->GetMoveable();
                System.GC.KeepAlive(this);
                return ret_val;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                Interop.CheckMapError((int)this.GetImpObj()->put_Moveable(value));
                System.GC.KeepAlive(this);
            }
        }
        public unsafe double Resistance
        {
            get
            {
                double ret_val = this.GetImpObj()->GetResistance();
                System.GC.KeepAlive(this);
                return ret_val;
            }
            set
            {
                // Any double is passed through; this wrapper applies no range check.
                Interop.CheckMapError((int)this.GetImpObj()->put_Resistance(value));
                System.GC.KeepAlive(this);
            }
        }
    }
}
