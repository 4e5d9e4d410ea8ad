/*
 * Gives the import and export wrappers enumeration and name-value access over native objects.
 * GetEnumerator on an input layer or importer builds an owning iterator over a new native
 * iterator. The two pair collections walk their entries with Rewind, Step, Done and Get, and keep
 * a managed count, m_nCount, in step with Add, Remove and Clear. Remove lowers the count only if
 * Find first sees the name. Export and Import run the native call and pass its code to the error
 * check. They then return results built from the reported count, with the other fields zero or
 * false.
 */
using System;
using System.Collections;

namespace Autodesk.Gis.Map.ImportExport
{
	internal sealed unsafe partial class ColumnIterator { public bool MoveNext() => Module1.IterNext(GetImpObj()); public void Reset() => Module1.IterReset(GetImpObj()); public object Current => Module1.IterCurrent(GetImpObj()); }
	internal sealed unsafe partial class InputLayerIterator { public bool MoveNext() => Module1.IterNext(GetImpObj()); public void Reset() => Module1.IterReset(GetImpObj()); public object Current => Module1.IterCurrent(GetImpObj()); }
	public sealed unsafe partial class InputLayer { public IEnumerator GetEnumerator() => new ColumnIterator((IntPtr)Module1.NewIterator<AcMapIEColumnIterator>(GetImpObj()), true); }
	public sealed unsafe partial class Importer { public IEnumerator GetEnumerator() => new InputLayerIterator((IntPtr)Module1.NewIterator<AcMapIEInputLayerIterator>(GetImpObj()), true); }
	public sealed unsafe partial class NameValueCollection { public void CopyTo(Array a, int i) => Module1.CopyItems(this, a, i); public void Clear() { Module1.Items(GetImpObj()).Clear(); m_nCount = 0; } public bool Done => Module1.PairDone(GetImpObj()); public void Rewind() => Module1.PairRewind(GetImpObj()); public void Step() => Module1.PairStep(GetImpObj()); public bool Get(ref string name, ref string value) => Module1.PairGet(GetImpObj(), ref name, ref value); public bool Find(ref string value, string name) => Module1.PairFind(GetImpObj(), ref value, name); public void Set(string name, string value) => Module1.PairSet(GetImpObj(), name, value); public int Add(string name, string value) { int i = Module1.PairAdd(GetImpObj(), name, value); m_nCount = m_nCount + 1; return i; } public void Remove(string name) { string v = null; if (Find(ref v, name)) m_nCount = m_nCount - 1; Module1.PairRemove(GetImpObj(), name); } }
	public sealed unsafe partial class ExpressionTargetCollection { public void CopyTo(Array a, int i) => Module1.CopyItems(this, a, i); public void Clear() { Module1.Items(GetImpObj()).Clear(); m_nCount = 0; } public bool Done => Module1.PairDone(GetImpObj()); public void Rewind() => Module1.PairRewind(GetImpObj()); public void Step() => Module1.PairStep(GetImpObj()); public bool Get(ref string name, ref string value) => Module1.PairGet(GetImpObj(), ref name, ref value); public bool Find(ref string value, string name) => Module1.PairFind(GetImpObj(), ref value, name); public void Set(string name, string value) => Module1.PairSet(GetImpObj(), name, value); public int Add(string name, string value) { int i = Module1.PairAdd(GetImpObj(), name, value); m_nCount = m_nCount + 1; return i; } public void Remove(string name) { string v = null; if (Find(ref v, name)) m_nCount = m_nCount - 1; Module1.PairRemove(GetImpObj(), name); } }
}
namespace Autodesk.Gis.Map.ImportExport
{
	public sealed unsafe partial class Exporter { public ExportResults Export(bool exportSelected) { Interop.CheckImportExportError(Module1.ExporterExport(GetImpObj(), exportSelected, out int n)); return new ExportResults(n, 0); } }
	public sealed unsafe partial class Importer { public ImportResults Import(bool useTransaction) { Interop.CheckImportExportError(Module1.ImporterImport(GetImpObj(), useTransaction, out uint n)); return new ImportResults(n, 0, false, 0, 0, 0, 0); } }
	public sealed unsafe partial class FormatCollection
	{
		/// <summary>
		/// The walk position lives in the native object. A walk rewinds, then reads with Get and
		/// advances with Step until Done turns true.
		/// </summary>
		public bool Done => Module1.PairDone(GetImpObj());
		public void Rewind() => Module1.PairRewind(GetImpObj());
		public void Step() => Module1.PairStep(GetImpObj());
		/// <summary>
		/// The native value named pos is used as the index into the item list, and that pointer is
		/// wrapped in a Format with false as its second argument. Once Done is true, format is set
		/// to null instead of reading an item.
		/// </summary>
		public void Get(ref Format format) => format = Done ? null : new Format((IntPtr)Module1.Items(GetImpObj())[Module1.GetValue<int>(GetImpObj(), "pos")], false);
		/// <summary>
		/// Find scans every item in list order and compares Name ordinally ignoring case, so
		/// "ROADS" matches "roads". It returns the first match or null and does not move the walk
		/// position.
		/// </summary>
		public Format Find(string name) { foreach (IntPtr p in Module1.Items(GetImpObj())) if (string.Equals(Module1.GetValue<string>((void*)p, "Name"), name, StringComparison.OrdinalIgnoreCase)) return new Format(p, false); return null; }
	}
}
