// Stand-in for the native GIS engine: the object storage engine (OSE).
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcDbObjectIdArray { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapOSEConnection { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapOSEExport { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapOSEImport { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapOSEObject { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapOSEProject { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapOSEQuery { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CConnectionReactorImpl
{
	public long m_nInitializedEvents ;
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CExportReactorImpl
{
	public long m_nInitializedEvents ;
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CImportReactorImpl
{
	public long m_nInitializedEvents ;
}
internal unsafe partial class Module1
{
	internal static void* ikj(AcMapOSEConnection* a0) => default;
	internal static char* ikk(AcMapOSEConnection* a0) => default;
	internal static char* ikl(AcMapOSEConnection* a0) => default;
	internal static char* ikm(AcMapOSEConnection* a0) => default;
	internal static bool iko(AcMapOSEConnection* a0) => default;
	internal static bool ikp(AcMapOSEConnection* a0) => default;
	internal static bool ikq(AcMapOSEConnection* a0) => default;
	internal static bool iks(AcMapOSEConnection* a0) => default;
	internal static bool jfq(AcMapOSEExport* a0, AcDbDatabase* a1) => default;
	internal static bool jfs(AcMapOSEExport* a0, AcDbObjectIdArray* a1) => default;
	internal static bool jfu(AcMapOSEImport* a0, AcMapOSEQuery* a1) => default;
	internal static char* jfy(AcMapOSEQuery* a0) => default;
	internal static void jgb(AcMapOSEQuery* a0) { }
	internal static bool jgc(AcMapOSEQuery* a0, AcDbDatabase* a1) => default;
	internal static bool jgg(AcMapOSEObject* a0) => default;
	internal static bool jgh(AcMapOSEObject* a0) => default;
	internal static bool jgi(AcMapOSEObject* a0) => default;
	internal static bool jgj(AcMapOSEObject* a0) => default;
	internal static bool jgk(AcMapOSEObject* a0) => default;
	internal static bool jgl(AcMapOSEObject* a0) => default;
	internal static char* jgm(AcMapOSEObject* a0) => default;
	internal static void* jgo(AcMapOSEObject* a0) => default;
	internal static bool jgs(AcMapOSEProject* a0, AcDbDatabase* a1) => default;
}
internal unsafe partial class Module1
{
	/// <summary>The connection reactors' constructors: the reactor keeps the connection whose events it raises.</summary>
	internal static CConnectionReactorImpl* hgc(CConnectionReactorImpl* p, Autodesk.Gis.Map.Ose.Connection c) { EngineStore.Set(p, "owner", c); return p; }
	internal static CImportReactorImpl* hgm(CImportReactorImpl* p, Autodesk.Gis.Map.Ose.Connection c) { EngineStore.Set(p, "owner", c); return p; }
	internal static CExportReactorImpl* hgt(CExportReactorImpl* p, Autodesk.Gis.Map.Ose.Connection c) { EngineStore.Set(p, "owner", c); return p; }
}
