// Stand-in for the CAD host's Autodesk.AutoCAD.DatabaseServices types that part 002 wraps: ids, id collections, database objects.
using System;
using System.Collections;
using System.Collections.Generic;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.AutoCAD.DatabaseServices
{
    public struct ObjectId : IEquatable<ObjectId>
    {
        readonly IntPtr m_id;
        public ObjectId(IntPtr id) { m_id = id; }
        public static ObjectId Null => default;
        public int OldId => (int)(long)m_id;
        public bool Equals(ObjectId o) => m_id == o.m_id;
        public override bool Equals(object o) => o is ObjectId i && Equals(i);
        public override int GetHashCode() => m_id.GetHashCode();
        public static bool operator ==(ObjectId a, ObjectId b) => a.m_id == b.m_id;
        public static bool operator !=(ObjectId a, ObjectId b) => a.m_id != b.m_id;
        public override string ToString() => "(" + (long)m_id + ")";
    }

    public sealed partial class ObjectIdCollection : DisposableWrapper, IList
    {
        readonly List<ObjectId> m_ids = new List<ObjectId>();
        public ObjectIdCollection() : base(NewArray(), true) { Bind(); }
        public ObjectIdCollection(ObjectId[] ids) : this() { m_ids.AddRange(ids); }
        public int Count => m_ids.Count;
        public ObjectId this[int i] { get => m_ids[i]; set => m_ids[i] = value; }
        public int Add(ObjectId id) { m_ids.Add(id); return m_ids.Count - 1; }
        public void Remove(ObjectId id) => m_ids.Remove(id);
        public bool Contains(ObjectId id) => m_ids.Contains(id);
        public int IndexOf(ObjectId id) => m_ids.IndexOf(id);
        public void Insert(int i, ObjectId id) => m_ids.Insert(i, id);
        public void RemoveAt(int i) => m_ids.RemoveAt(i);
        public void Clear() => m_ids.Clear();
        public IEnumerator GetEnumerator() => m_ids.GetEnumerator();
        object IList.this[int i] { get => m_ids[i]; set => m_ids[i] = (ObjectId)value; }
        int IList.Add(object v) => Add((ObjectId)v);
        bool IList.Contains(object v) => v is ObjectId i && Contains(i);
        int IList.IndexOf(object v) => v is ObjectId i ? IndexOf(i) : -1;
        void IList.Insert(int i, object v) => Insert(i, (ObjectId)v);
        void IList.Remove(object v) => Remove((ObjectId)v);
        bool IList.IsFixedSize => false;
        bool IList.IsReadOnly => false;
        void ICollection.CopyTo(Array a, int i) => ((ICollection)m_ids).CopyTo(a, i);
        bool ICollection.IsSynchronized => false;
        object ICollection.SyncRoot => m_ids;
    }

    [Wrapper("AcDbObject")]
    public class DBObject : RXObject { protected internal DBObject(IntPtr p, bool a) : base(p, a) { } }
    [Wrapper("AcDbEntity")]
    public class Entity : DBObject { protected internal Entity(IntPtr p, bool a) : base(p, a) { } }
    [Wrapper("AcDbBlockReference")]
    public class BlockReference : Entity { protected internal BlockReference(IntPtr p, bool a) : base(p, a) { } }
    [Wrapper("AcDbAttributeDefinition")]
    public class AttributeDefinition : Entity { protected internal AttributeDefinition(IntPtr p, bool a) : base(p, a) { } }
    [Wrapper("AcDbTable")]
    public class Table : BlockReference { protected internal Table(IntPtr p, bool a) : base(p, a) { } }
    [Wrapper("AcDbDictionary")]
    public class DBDictionary : DBObject, IDictionary
    {
        readonly SortedDictionary<string, ObjectId> m_entries = new SortedDictionary<string, ObjectId>(StringComparer.OrdinalIgnoreCase);
        protected internal DBDictionary(IntPtr p, bool a) : base(p, a) { }
        public int Count => m_entries.Count;
        public bool Contains(string key) => m_entries.ContainsKey(key);
        public ObjectId SetAt(string key, ObjectId id) { m_entries[key] = id; return id; }
        public void Remove(string key) => m_entries.Remove(key);
        public IDictionaryEnumerator GetEnumerator() => ((IDictionary)new Hashtable(m_entries)).GetEnumerator();
        object IDictionary.this[object key] { get => m_entries.TryGetValue((string)key, out var v) ? (object)v : null; set => m_entries[(string)key] = (ObjectId)value; }
        ICollection IDictionary.Keys => m_entries.Keys;
        ICollection IDictionary.Values => m_entries.Values;
        bool IDictionary.IsReadOnly => false;
        bool IDictionary.IsFixedSize => false;
        void IDictionary.Add(object key, object value) => m_entries.Add((string)key, (ObjectId)value);
        void IDictionary.Clear() => m_entries.Clear();
        bool IDictionary.Contains(object key) => key is string k && Contains(k);
        void IDictionary.Remove(object key) => Remove((string)key);
        void ICollection.CopyTo(Array a, int i) => ((ICollection)m_entries).CopyTo(a, i);
        bool ICollection.IsSynchronized => false;
        object ICollection.SyncRoot => m_entries;
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }
    [Wrapper("AcDbDictionaryWithDefaultDictionary")]
    public class DictionaryWithDefaultDictionary : DBDictionary { protected internal DictionaryWithDefaultDictionary(IntPtr p, bool a) : base(p, a) { } }

    [Wrapper("AcDbDataTable")]
    public class DataTable : DBObject { protected internal DataTable(IntPtr p, bool a) : base(p, a) { } }

    [Wrapper("AcDbDatabase")]
    public sealed class Database : RXObject
    {
        internal Database(IntPtr p, bool a) : base(p, a) { }
        public event EventHandler Disposed;
        protected override void Dispose(bool disposing) { bool was = IsDisposed; base.Dispose(disposing); if (!was) Disposed?.Invoke(this, EventArgs.Empty); }
    }

    public struct DBDictionaryEntry
    {
        public DBDictionaryEntry(string key, ObjectId value) { Key = key; Value = value; }
        public string Key { get; }
        public ObjectId Value { get; }
    }

    [Wrapper("AcDbIdMapping")]
    public sealed class IdMapping : DisposableWrapper
    {
        /// <summary>Owns a new native mapping block, which the engine fills with the pairs of the objects it clones.</summary>
        public IdMapping() : base(RXObject.NewBlock("AcDbIdMapping"), true) { }
        internal IdMapping(IntPtr p, bool a) : base(p, a) { }
    }

    public sealed class ResultBuffer : DisposableWrapper { internal ResultBuffer(IntPtr p, bool a) : base(p, a) { } }

    public enum LineWeight { ByLineWeightDefault = -3, ByBlock = -2, ByLayer = -1, LineWeight000 = 0, LineWeight005 = 5, LineWeight009 = 9, LineWeight013 = 13, LineWeight015 = 15, LineWeight018 = 18, LineWeight020 = 20, LineWeight025 = 25, LineWeight030 = 30, LineWeight035 = 35, LineWeight040 = 40, LineWeight050 = 50, LineWeight053 = 53, LineWeight060 = 60, LineWeight070 = 70, LineWeight080 = 80, LineWeight090 = 90, LineWeight100 = 100, LineWeight106 = 106, LineWeight120 = 120, LineWeight140 = 140, LineWeight158 = 158, LineWeight200 = 200, LineWeight211 = 211 }
}
