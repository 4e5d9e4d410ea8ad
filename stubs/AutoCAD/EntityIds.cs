// Stand-in for the CAD host's id joins: each drawing entity's ObjectId, and the native id array an ObjectIdCollection wraps.
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Interop.Common;

namespace Autodesk.AutoCAD.DatabaseServices
{
    public static class EntityIds
    {
        static readonly Dictionary<AcadEntity, ObjectId> s_ids = new Dictionary<AcadEntity, ObjectId>();
        static readonly Dictionary<ObjectId, AcadEntity> s_entities = new Dictionary<ObjectId, AcadEntity>();
        /// <summary>The entity's id in its drawing's database (given on first request, kept for the entity's life).</summary>
        public static ObjectId IdOf(AcadEntity e)
        {
            if (!s_ids.TryGetValue(e, out var id)) { s_ids[e] = id = new ObjectId((IntPtr)(s_ids.Count + 1)); s_entities[id] = e; }
            return id;
        }
        /// <summary>The model-space entity an id stands for; null for an unknown or erased one.</summary>
        public static AcadEntity Entity(ObjectId id) => s_entities.TryGetValue(id, out var e) && e.Doc.ModelSpace.L.Contains(e) ? e : null;
        /// <summary>The live id list of the collection that wraps a native id array; null when none does.</summary>
        public static IList<ObjectId> Ids(IntPtr array) { lock (ObjectIdCollection.s_arrays) return ObjectIdCollection.s_arrays.TryGetValue(array, out var w) && w.TryGetTarget(out var c) ? c.Items : null; }
    }

    public sealed partial class ObjectIdCollection
    {
        internal static readonly Dictionary<IntPtr, WeakReference<ObjectIdCollection>> s_arrays = new Dictionary<IntPtr, WeakReference<ObjectIdCollection>>();
        internal List<ObjectId> Items => m_ids;
        static IntPtr NewArray() => Marshal.AllocHGlobal(16);
        void Bind() { lock (s_arrays) s_arrays[UnmanagedObject] = new WeakReference<ObjectIdCollection>(this); }
        protected override void DeleteUnmanagedObject() { lock (s_arrays) s_arrays.Remove(UnmanagedObject); Marshal.FreeHGlobal(UnmanagedObject); }
    }
}
