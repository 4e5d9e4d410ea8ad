// Stand-in for the native GIS engine's session: the one session object of the process.
global using static Session;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.ApplicationServices;
using Autodesk.Gis.Map;
using Autodesk.Gis.Map.Project;

internal static unsafe class Session
{
	static AcMapSession* s_session;
	internal static AcMapSession* AcMapGetSession()
	{
		if (s_session != null) return s_session;
		s_session = EngineStore.New<AcMapSession>();
		Application.DocumentManager.DocumentActivated += (s, e) => SyncProjects();
		Application.DocumentManager.DocumentDestroyed += (s, e) => SyncProjects();
		return s_session;
	}
	/// <summary>Keeps one project per drawing open in the host, the active drawing's project active; fires the session and project reactors.</summary>
	internal static List<object> SyncProjects()
	{
		var l = Module1.Items(AcMapGetSession());
		var dm = Application.DocumentManager;
		var docs = dm.Cast<Document>().ToList();
		foreach (IntPtr p in l.ToArray())
		{
			if (docs.Contains(EngineStore.Get<Document>((void*)p, "Document"))) continue;
			EngineStore.Set((void*)p, "Active", false);
			FireSession(32, o => o.FireProjectBeginClose(new ProjectBeginCloseEventArgs(ProjectModel.Create(p))));
			FireProject(p, "CProjectReactorImpl", 16, m => m.FireBeginClose(EventArgs.Empty));
			l.Remove(p);
			FireProject(p, "CProjectReactorImpl", 32, m => m.FireEndClose(EventArgs.Empty));
			FireSession(64, o => o.FireProjectEndClose(new ProjectEndCloseEventArgs(ProjectModel.Create(p))));
			FireProject(p, "CProjectReactorImpl", 256, m => m.FireBeginDestroy(EventArgs.Empty));
			ProjectModel.Remove(p);
			EngineStore.Free((void*)p);
		}
		foreach (var d in docs)
		{
			if (l.Any(p => EngineStore.Get<Document>((void*)(IntPtr)p, "Document") == d)) continue;
			var p = (IntPtr)EngineStore.New<AcMapProject>();
			EngineStore.Set((void*)p, "Document", d);
			l.Add(p);
			FireSession(8, o => o.FireProjectCreated(new ProjectCreatedEventArgs(ProjectModel.Create(p))));
			FireProject(p, "CProjectReactorImpl", 4, m => m.FireBeginOpen(EventArgs.Empty));
			FireProject(p, "CProjectReactorImpl", 8, m => m.FireEndOpen(EventArgs.Empty));
			FireSession(16, o => o.FireProjectOpened(new ProjectOpenedEventArgs(ProjectModel.Create(p))));
		}
		foreach (IntPtr p in l) EngineStore.Set((void*)p, "Active", EngineStore.Get<Document>((void*)p, "Document") == dm.MdiActiveDocument);
		return l;
	}
	/// <summary>The project of the host's active drawing (null with no drawing open).</summary>
	internal static AcMapProject* AcMapActiveProject() => (AcMapProject*)(IntPtr)(SyncProjects().FirstOrDefault(p => EngineStore.Get<bool>((void*)(IntPtr)p, "Active")) ?? IntPtr.Zero);
	/// <summary>The session unloads: its unload reactors are called back.</summary>
	internal static void AcMapUnload() => FireSession(4, o => o.FireUnloadApp(EventArgs.Empty));
	/// <summary>Calls back the owner of each live reactor of the native class that asked for the event.</summary>
	internal static void Fire(string cls, long flag, Action<object> f)
	{
		foreach (var k in Autodesk.AutoCAD.Runtime.RXObject.NativeClass.ToList())
			if (k.Value == cls && (EngineStore.Get<long>((void*)k.Key, "mask") & flag) != 0) f(EngineStore.Get<object>((void*)k.Key, "owner"));
	}
	static void FireSession(long flag, Action<MapApplication> f) => Fire("CSessionReactorImpl", flag, o => f((MapApplication)o));
	internal static void FireProject(IntPtr p, string cls, long flag, Action<ProjectModel> f) => Fire(cls, flag, o => { if (o is ProjectModel m && m.UnmanagedObject == p) f(m); });
	/// <summary>Session and project option stores: a key never set reads as its kind's default (0, "", 0.0); a change calls back the options reactors.</summary>
	internal static T GetOption<T>(void* o, string name) => EngineStore.State(o).TryGetValue("opt:" + name, out var v) && v is T t ? t : typeof(T) == typeof(string) ? (T)(object)"" : default;
	internal static void SetOption<T>(void* o, string name, T value)
	{
		T old = GetOption<T>(o, name);
		EngineStore.Set(o, "opt:" + name, value);
		object e = value is int i ? new IntOptionModifiedEventArgs(name, (int)(object)old, i) : value is string s ? new StringOptionModifiedEventArgs(name, (string)(object)old, s) : null;
		if (e == null) return;
		long flag = e is IntOptionModifiedEventArgs ? 2 : 1;
		if (o == AcMapGetSession()) Fire("CSessionOptionsReactorImpl", flag, x => { if (e is IntOptionModifiedEventArgs ie) ((MapApplication)x).FireIntOptionModified(ie); else ((MapApplication)x).FireStringOptionModified((StringOptionModifiedEventArgs)e); });
		else FireProject((IntPtr)o, "COptionsReactorImpl", flag, m => { if (e is IntOptionModifiedEventArgs ie) m.FireIntOptionModified(ie); else m.FireStringOptionModified((StringOptionModifiedEventArgs)e); });
	}
	/// <summary>The session's data sources: one connected flag each.</summary>
	internal static List<object> DataSourceList() { var s = AcMapGetSession(); var l = EngineStore.Get<List<object>>(s, "DataSources"); if (l == null) EngineStore.Set(s, "DataSources", l = new List<object>()); return l; }
	/// <summary>An object the session owns, made on first request.</summary>
	static T* Owned<T>(string key) where T : unmanaged { var s = AcMapGetSession(); var p = EngineStore.Get<IntPtr>(s, key); if (p == IntPtr.Zero) EngineStore.Set(s, key, p = (IntPtr)EngineStore.New<T>()); return (T*)p; }
	internal static AcMapIEImporter* AcMapImporter() => Owned<AcMapIEImporter>("Importer");
	internal static AcMapIEExporter* AcMapExporter() => Owned<AcMapIEExporter>("Exporter");
	internal static AcMapIEFormatIterator* AcMapImportFormatIterator() => Module1.NewIterator<AcMapIEFormatIterator>(Module1.Formats(Owned<AcMapIEFormatIterator>("ImportFormats"), Module1.ImportFormatNames));
	internal static AcMapIEFormatIterator* AcMapExportFormatIterator() => Module1.NewIterator<AcMapIEFormatIterator>(Module1.Formats(Owned<AcMapIEFormatIterator>("ExportFormats"), Module1.ExportFormatNames));
}

internal unsafe partial class Module1
{
	/// <summary>The session's user: the one set on it, else the account the process runs under.</summary>
	internal static string SessionUser(AcMapSession* s, bool loginName) => EngineStore.Get<string>(s, loginName ? "LoginName" : "UserName") ?? Environment.UserName;
}

/// <summary>Walks the session's projects (one per open drawing) with a 0-based cursor.</summary>
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapProjectIterator
{
	public bool done() { fixed (void* p = &this) return EngineStore.Get<int>(p, "pos") >= Module1.Items(p).Count; }
	public void step() { fixed (void* p = &this) EngineStore.Set(p, "pos", EngineStore.Get<int>(p, "pos") + 1); }
	public AcMapProject* dereference() { fixed (void* p = &this) return (AcMapProject*)(IntPtr)Module1.Items(p)[EngineStore.Get<int>(p, "pos")]; }
}
