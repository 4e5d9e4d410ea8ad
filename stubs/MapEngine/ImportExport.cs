// Stand-in for the native GIS engine: import and export.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Interop.Common;
using Autodesk.AutoCAD.Runtime;
using Autodesk.Gis.Map.ImportExport;

[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapIEColumn { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapIEColumnIterator { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapIEExportClassMapping { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapIEExporter { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapIEExpressionTargetIterator { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapIEFormat { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapIEFormatIterator { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapIEImporter { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapIEInputLayer { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapIEInputLayerIterator { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapIENameValueIterator { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CExporterReactorImpl { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CImporterReactorImpl { }
internal unsafe partial class Module1
{
	/// <summary>The formats the engine reads (import) and writes (export), by name.</summary>
	internal static readonly string[] ImportFormatNames = { "SHP", "MIF", "TAB", "DGN", "E00" }, ExportFormatNames = { "SHP", "MIF", "TAB", "DGN" };
	internal static T* Formats<T>(T* list, string[] names) where T : unmanaged
	{
		var l = Items(list);
		if (l.Count == 0) foreach (var n in names) { var f = EngineStore.New<AcMapIEFormat>(); EngineStore.Set(f, "Name", n); l.Add((IntPtr)f); }
		return list;
	}
	static readonly Dictionary<AcadEntity, IntPtr> s_ieEntities = new Dictionary<AcadEntity, IntPtr>();
	/// <summary>The geometry kind each drawing object kind is written as; other kinds cannot be exported.</summary>
	static readonly Dictionary<string, string> s_ieKinds = new Dictionary<string, string> { ["AcDbPoint"] = "Point", ["AcDbLine"] = "Line", ["AcDbPolyline"] = "Line", ["AcDbRegion"] = "Polygon", ["AcDbText"] = "Text" };
	static Entity IEEntity(IntPtr p) => (Entity)RXObject.Create(p, false);
	/// <summary>Calls back the wrapper of native object p through its reactor of class cls, when that asked for the event.</summary>
	static void IEFire<T>(string cls, void* p, long flag, Action<T> f) where T : DisposableWrapper => Session.Fire(cls, flag, o => { if (o is T w && w.UnmanagedObject == (IntPtr)p) f(w); });
	/// <summary>Exports the active drawing's model-space objects (selectedOnly: only those in the exporter's selection, which no caller sets):
	/// each is offered to RecordReadyForExport, a veto skips it, a kind it cannot write raises ExportRecordError; what it writes, one input layer
	/// a drawing layer, becomes the session importer's input layers.</summary>
	internal static int ExporterExport(AcMapIEExporter* p, bool selectedOnly, out int count)
	{
		count = 0;
		var doc = Autodesk.AutoCAD.Host.ActiveDocument;
		if (doc == null) return (int)ImportExportErrorCode.NotInitialized;
		var layers = Items(AcMapImporter());
		layers.Clear();
		foreach (AcadEntity a in doc.ModelSpace)
		{
			if (!s_ieEntities.TryGetValue(a, out var e)) s_ieEntities[a] = e = (IntPtr)EngineStore.New(8, "AcDbEntity");
			if (selectedOnly && !Items(p).Contains(e)) continue;
			var ent = IEEntity(e);
			var ready = new RecordReadyForExportEventArgs(ent);
			IEFire<Exporter>("CExporterReactorImpl", p, 1, x => x.FireRecordReadyForExport(ready));
			if (!ready.ContinueExport) continue;
			if (!s_ieKinds.TryGetValue(a.ObjectName, out var kind)) { IEFire<Exporter>("CExporterReactorImpl", p, 4, x => x.FireExportRecordError(new ExportRecordErrorEventArgs(a.ObjectName + " cannot be exported", ent))); continue; }
			var l = (IntPtr)(layers.Find(x => EngineStore.Get<string>((void*)(IntPtr)x, "Name") == a.Layer) ?? IntPtr.Zero);
			if (l == IntPtr.Zero)
			{
				layers.Add(l = (IntPtr)EngineStore.New<AcMapIEInputLayer>());
				EngineStore.Set((void*)l, "Name", a.Layer);
				EngineStore.Set((void*)l, "records", new List<object>());
				foreach (var c in new[] { "Handle", "Geometry" }) { var col = EngineStore.New<AcMapIEColumn>(); EngineStore.Set(col, "Name", c); Items((void*)l).Add((IntPtr)col); }
			}
			void* r = EngineStore.New(8, "AcDbEntity");
			EngineStore.Set(r, "Handle", a.Handle);
			EngineStore.Set(r, "Geometry", kind);
			EngineStore.Get<List<object>>((void*)l, "records").Add((IntPtr)r);
			count++;
			IEFire<Exporter>("CExporterReactorImpl", p, 2, x => x.FireRecordExported(new RecordExportedEventArgs(ent)));
		}
		return 1;
	}
	/// <summary>Imports the records of the importer's input layers into the active drawing the same way: each offered to RecordReadyForImport,
	/// the rest made new objects (RecordImported with the new id) and counted; with no drawing open each raises ImportRecordError.</summary>
	internal static int ImporterImport(AcMapIEImporter* p, bool useTransaction, out uint count)
	{
		count = 0;
		var doc = Autodesk.AutoCAD.Host.ActiveDocument;
		foreach (IntPtr l in Items(p).ToArray())
			foreach (IntPtr r in EngineStore.Get<List<object>>((void*)l, "records").ToArray())
			{
				var ready = new RecordReadyForImportEventArgs(IEEntity(r));
				IEFire<Importer>("CImporterReactorImpl", p, 1, x => x.FireRecordReadyForImport(ready));
				if (!ready.ContinueImport) continue;
				if (doc == null) { IEFire<Importer>("CImporterReactorImpl", p, 4, x => x.FireImportRecordError(new ImportRecordErrorEventArgs("No drawing to import into"))); continue; }
				void* o = EngineStore.Clone((void*)r);
				EngineStore.Set(o, "Drawing", doc.FullName);
				count++;
				IEFire<Importer>("CImporterReactorImpl", p, 2, x => x.FireRecordImported(new RecordImportedEventArgs(new ObjectId((IntPtr)o))));
			}
		return 1;
	}
}
