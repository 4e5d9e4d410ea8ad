/*
 * Wraps the Map session, project, query and collection objects around native pointers. Project
 * wrappers are cached per native pointer, so repeated lookups share one instance, and a deleted or
 * aborted project drops and disposes its cached wrapper. Options are read and written by name
 * through GetOption and SetOption. The project enumerator syncs projects before it opens a session
 * iterator, which Reset rewinds and FinalizeUnmanagedObject frees.
 */
using System;
using System.Collections.Generic;
using Autodesk.Gis.Map.Project;

namespace Autodesk.Gis.Map
{
	public partial class ManagedMapApi
	{
		/// <summary>
		/// Keyed by native project pointer. A cached wrapper that has been disposed is replaced by
		/// a new one on the next lookup, which passes false as the second argument. A zero pointer
		/// returns null without touching the cache.
		/// </summary>
		static readonly Dictionary<IntPtr, ProjectModel> s_projects = new Dictionary<IntPtr, ProjectModel>();
		/// <summary>The one wrapper of a native project, made on first request.</summary>
		internal static ProjectModel ProjectModel(IntPtr p) { if (p == IntPtr.Zero) return null; if (!s_projects.TryGetValue(p, out var m) || m.IsDisposed) s_projects[p] = m = new ProjectModel(p, false); return m; }
		/// <summary>
		/// The entry is removed before the wrapper is disposed, so a later lookup of the same
		/// pointer builds a new wrapper; an unknown pointer is ignored.
		/// </summary>
		internal static void ProjectModelDeletedOrAborted(IntPtr p) { if (s_projects.TryGetValue(p, out var m)) { s_projects.Remove(p); m.Dispose(); } }
	}
	public sealed unsafe partial class MapApplication
	{
		public string GetCurrentUser(bool loginName) => Module1.SessionUser(GetImpObj(), loginName);
		public int GetIntOptionValue(string name) => GetOption<int>(GetImpObj(), name);
		public void SetIntOptionValue(string name, int value) => SetOption(GetImpObj(), name, value);
		public string GetStringOptionValue(string name) => GetOption<string>(GetImpObj(), name);
		public void SetStringOptionValue(string name, string value) => SetOption(GetImpObj(), name, value);
		public double GetDoubleOptionValue(string name) => GetOption<double>(GetImpObj(), name);
		public void SetDoubleOptionValue(string name, double value) => SetOption(GetImpObj(), name, value);
		/// <summary>
		/// The name is prefixed, so "Foo" is read as the "node:Foo" value.
		/// </summary>
		public bool IsOptionNodeEnabled(string name) => Module1.GetValue<bool>(GetImpObj(), "node:" + name);
		public void SetActiveOptionPage(Constants.PreferenceType page) => Module1.SetValue(GetImpObj(), "ActiveOptionPage", page);
		/// <summary>
		/// Both wrap an existing native pointer and pass false as the second argument, unlike
		/// DataSources.Create, which allocates a new object and passes true.
		/// </summary>
		internal ImportExport.Importer NewImporter(IntPtr p) => new ImportExport.Importer(p, false);
		internal ImportExport.Exporter NewExporter(IntPtr p) => new ImportExport.Exporter(p, false);
	}
	public sealed unsafe partial class DataSources
	{
		/// <summary>
		/// delete below hands the pointer to Module1.FreeObject.
		/// </summary>
		internal static DataSources Create() => new DataSources((IntPtr)Module1.NewObject<AcMapDataSources>(), true);
		private static void delete(AcMapDataSources* p, ulong size) => Module1.FreeObject(p);
	}
}
namespace Autodesk.Gis.Map.Project
{
	public sealed unsafe partial class ProjectModel
	{
		public bool Active => Module1.GetValue<bool>(GetImpObj(), "Active");
		/// <summary>
		/// The native query is created with the makeCurrent flag, and the new wrapper is kept in
		/// m_pCurQuery only when that flag is set.
		/// </summary>
		public Query.QueryModel CreateQuery(bool makeCurrent) { var q = new Query.QueryModel((IntPtr)Module1.NewQuery(GetImpObj(), makeCurrent), true); if (makeCurrent) m_pCurQuery = q; return q; }
		public int get_IntOptionValue(string name) => GetOption<int>(GetImpObj(), name);
		public void set_IntOptionValue(string name, int value) => SetOption(GetImpObj(), name, value);
		public string this[string name] { get => GetOption<string>(GetImpObj(), name); set => SetOption(GetImpObj(), name, value); }
	}
	public sealed partial class ProjectCollection { private partial class Enumerator { public unsafe Enumerator() { SyncProjects(); m_pIterator = Module1.NewIterator<AcMapProjectIterator>(AcMapGetSession()); m_bBeforeFirst = true; } private unsafe void FinalizeUnmanagedObject() { Module1.FreeObject(m_pIterator); m_pIterator = null; } } }
}
namespace Autodesk.Gis.Map.Query
{
	public unsafe partial class QueryModel
	{
		/// <summary>
		/// The native load status is passed to Interop.CheckMapError.
		/// </summary>
		public void Load(string path) => Interop.CheckMapError(Module1.QueryLoad(GetImpObj(), path));
		public void LoadFromCurrent() => Module1.QueryLoadFromCurrent(GetImpObj());
	}
}
namespace Autodesk.Gis.Map.Project
{
	public sealed partial class ProjectCollection { private partial class Enumerator { public virtual unsafe void Reset() { Module1.SetValue(m_pIterator, "pos", 0); m_bBeforeFirst = true; } } }
}
namespace Autodesk.Gis.Map.Project
{
	public sealed unsafe partial class AttachedDrawing { public int GetNumInSaveSet(Constants.SaveSetObjectTypes type, bool countErased) => Module1.GetValue<int>(GetImpObj(), "SaveSet:" + type); }
}
