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
	/// <summary>
	/// Every connection, export, import, query, object and project call below is a stub that
	/// touches no database and returns only default values, where the engine's calls act on the
	/// connected store and report real results. Here connections always read as not connected,
	/// exports and imports always report false, queries give no SQL text, and objects are never in
	/// the edit set.
	/// </summary>
	internal static void* OseConnectionGetDatabase(AcMapOSEConnection* a0) => default;
	internal static char* OseConnectionGetUserName(AcMapOSEConnection* a0) => default;
	internal static char* OseConnectionGetSchema(AcMapOSEConnection* a0) => default;
	internal static char* OseConnectionGetService(AcMapOSEConnection* a0) => default;
	internal static bool OseConnectionIsSchemaValid(AcMapOSEConnection* a0) => default;
	internal static bool OseConnectionRefreshSchema(AcMapOSEConnection* a0) => default;
	internal static bool OseConnectionDisconnect(AcMapOSEConnection* a0) => default;
	internal static bool OseConnectionIsConnected(AcMapOSEConnection* a0) => default;
	internal static bool OseExportExportObjectsAll(AcMapOSEExport* a0, AcDbDatabase* a1) => default;
	internal static bool OseExportExportObjects(AcMapOSEExport* a0, AcDbObjectIdArray* a1) => default;
	internal static bool OseImportImport(AcMapOSEImport* a0, AcMapOSEQuery* a1) => default;
	internal static char* OseQueryGetSqlString(AcMapOSEQuery* a0) => default;
	internal static void OseQueryClear(AcMapOSEQuery* a0) { }
	internal static bool OseQueryInitWithCurrent(AcMapOSEQuery* a0, AcDbDatabase* a1) => default;
	internal static bool OseObjectIsErased(AcMapOSEObject* a0) => default;
	internal static bool OseObjectIsModified(AcMapOSEObject* a0) => default;
	internal static bool OseObjectIsUpToDate(AcMapOSEObject* a0) => default;
	internal static bool OseObjectRemoveFromEditSet(AcMapOSEObject* a0) => default;
	internal static bool OseObjectAddToEditSet(AcMapOSEObject* a0) => default;
	internal static bool OseObjectIsInEditSet(AcMapOSEObject* a0) => default;
	internal static char* OseObjectGetFeatureName(AcMapOSEObject* a0) => default;
	internal static void* OseObjectGetOracleId(AcMapOSEObject* a0) => default;
	internal static bool OseProjectInit(AcMapOSEProject* a0, AcDbDatabase* a1) => default;
}
internal unsafe partial class Module1
{
	/// <summary>The connection reactors' constructors: the reactor keeps the connection whose events it raises.</summary>
	internal static CConnectionReactorImpl* OseConnectionReactorConstruct(CConnectionReactorImpl* p, Autodesk.Gis.Map.Ose.Connection c) { EngineStore.Set(p, "owner", c); return p; }
	internal static CImportReactorImpl* OseImportReactorConstruct(CImportReactorImpl* p, Autodesk.Gis.Map.Ose.Connection c) { EngineStore.Set(p, "owner", c); return p; }
	internal static CExportReactorImpl* OseExportReactorConstruct(CExportReactorImpl* p, Autodesk.Gis.Map.Ose.Connection c) { EngineStore.Set(p, "owner", c); return p; }
}
