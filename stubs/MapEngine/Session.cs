// Stand-in for the native GIS engine's session: the one session object of the process.
global using static Session;
using System;
using System.Runtime.InteropServices;

internal static unsafe class Session
{
	static AcMapSession* s_session;
	internal static AcMapSession* AcMapGetSession() => s_session != null ? s_session : (s_session = E.New<AcMapSession>());
	/// <summary>An object the session owns, made on first request.</summary>
	static T* Owned<T>(string key) where T : unmanaged { var s = AcMapGetSession(); var p = E.Get<IntPtr>(s, key); if (p == IntPtr.Zero) E.Set(s, key, p = (IntPtr)E.New<T>()); return (T*)p; }
	internal static AcMapIEImporter* AcMapImporter() => Owned<AcMapIEImporter>("Importer");
	internal static AcMapIEExporter* AcMapExporter() => Owned<AcMapIEExporter>("Exporter");
	internal static AcMapIEFormatIterator* AcMapImportFormatIterator() => Module1.NewIterator<AcMapIEFormatIterator>(Owned<AcMapIEFormatIterator>("ImportFormats"));
	internal static AcMapIEFormatIterator* AcMapExportFormatIterator() => Module1.NewIterator<AcMapIEFormatIterator>(Owned<AcMapIEFormatIterator>("ExportFormats"));
}

internal unsafe partial class Module1
{
	/// <summary>The session's user: the one set on it, else the account the process runs under.</summary>
	internal static string SessionUser(AcMapSession* s, bool loginName) => E.Get<string>(s, loginName ? "LoginName" : "UserName") ?? Environment.UserName;
}

/// <summary>Walks the session's projects (one per open drawing) with a 0-based cursor.</summary>
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapProjectIterator
{
	public bool done() { fixed (void* p = &this) return E.Get<int>(p, "pos") >= Module1.Items(p).Count; }
	public void step() { fixed (void* p = &this) E.Set(p, "pos", E.Get<int>(p, "pos") + 1); }
	public AcMapProject* dereference() { fixed (void* p = &this) return (AcMapProject*)(IntPtr)Module1.Items(p)[E.Get<int>(p, "pos")]; }
}
