/*
 * Manages the native reactors through which the wrapper classes receive native events. Each
 * AddRef/Release pair passes an event flag for one reactor field, and the flag types differ
 * between classes but are widened to long for the shared Module1 calls. Most DisposeInternal
 * methods free their class's reactor fields with Module1.ReactorFree and then call base.Dispose.
 * The two event implementation classes free theirs in ReleaseResources. Connection clears its flag
 * bits itself and deletes a reactor once no bits remain.
 */
using System;

namespace Autodesk.Gis.Map
{
	public sealed unsafe partial class Aliases
	{
		/// <summary>
		/// AddRef passes this wrapper together with the flag, while Release passes only the flag;
		/// both act on the same m_AliasesReactor field.
		/// </summary>
		private void AliasesReactorAddRef(long f) => Module1.ReactorAddRef(ref m_AliasesReactor, this, f);
		private void AliasesReactorRelease(long f) => Module1.ReactorRelease(ref m_AliasesReactor, f);
		/// <summary>
		/// The reactor is freed before base.Dispose runs.
		/// </summary>
		private void DisposeInternal(bool disposing) { Module1.ReactorFree(ref m_AliasesReactor); base.Dispose(disposing); }
	}
	public sealed unsafe partial class MapApplication
	{
		private void SessionOptionsReactorAddRef(int f) => Module1.ReactorAddRef(ref m_SessionOptionsReactor, this, f);
		private void SessionOptionsReactorRelease(int f) => Module1.ReactorRelease(ref m_SessionOptionsReactor, f);
		private void SessionReactorAddRef(int f) => Module1.ReactorAddRef(ref m_SessionReactor, this, f);
		private void SessionReactorRelease(int f) => Module1.ReactorRelease(ref m_SessionReactor, f);
		/// <summary>
		/// Both session reactors are freed, the options reactor first, before the base dispose.
		/// </summary>
		private void DisposeInternal(bool disposing) { Module1.ReactorFree(ref m_SessionOptionsReactor); Module1.ReactorFree(ref m_SessionReactor); base.Dispose(disposing); }
	}
}
namespace Autodesk.Gis.Map.Classification
{
	public unsafe partial class ClassificationManager
	{
		private void ObjClassReactorAddRef(int f) => Module1.ReactorAddRef(ref m_ObjClassReactor, this, f);
		private void ObjClassReactorRelease(int f) => Module1.ReactorRelease(ref m_ObjClassReactor, f);
		private void DisposeInternal(bool disposing) { Module1.ReactorFree(ref m_ObjClassReactor); base.Dispose(disposing); }
	}
}
namespace Autodesk.Gis.Map.DisplayManagement
{
	public sealed unsafe partial class DisplayManager
	{
		private void DisplayManagerReactorAddRef(int f) => Module1.ReactorAddRef(ref m_pReactor, this, f);
		private void DisplayManagerReactorRelease(int f) => Module1.ReactorRelease(ref m_pReactor, f);
		private void DisplayManagerScaleReactorAddRef(int f) => Module1.ReactorAddRef(ref m_pScaleChangeReactor, this, f);
		private void DisplayManagerScaleReactorRelease(int f) => Module1.ReactorRelease(ref m_pScaleChangeReactor, f);
		/// <summary>
		/// m_disposed is set to 1 only after both the map and scale-change reactors are freed.
		/// </summary>
		private void DisposeInternal(bool disposing) { Module1.ReactorFree(ref m_pReactor); Module1.ReactorFree(ref m_pScaleChangeReactor); m_disposed = 1; }
	}
	internal sealed unsafe partial class CMgdDMMapEventImpl
	{
		/// <summary>
		/// Flags arrive as ulong and are cast to long; in the default unchecked context the bit
		/// pattern is kept, so 1UL &lt;&lt; 63 becomes long.MinValue.
		/// </summary>
		private void DMMapReactorAddRef(ulong f) => Module1.ReactorAddRef(ref m_DMMapReactor, this, (long)f);
		private void DMMapReactorRelease(ulong f) => Module1.ReactorRelease(ref m_DMMapReactor, (long)f);
		private void ReleaseResources() => Module1.ReactorFree(ref m_DMMapReactor);
	}
}
namespace Autodesk.Gis.Map.ImportExport
{
	public sealed unsafe partial class Exporter
	{
		private void ExporterReactorAddRef(long f) => Module1.ReactorAddRef(ref m_ExporterReactor, this, f);
		private void ExporterReactorRelease(long f) => Module1.ReactorRelease(ref m_ExporterReactor, f);
		private void DisposeInternal(bool disposing) { Module1.ReactorFree(ref m_ExporterReactor); base.Dispose(disposing); }
	}
	public sealed unsafe partial class Importer
	{
		private void ImporterReactorAddRef(int f) => Module1.ReactorAddRef(ref m_ImporterReactor, this, f);
		private void ImporterReactorRelease(int f) => Module1.ReactorRelease(ref m_ImporterReactor, f);
		private void DisposeInternal(bool disposing) { Module1.ReactorFree(ref m_ImporterReactor); base.Dispose(disposing); }
	}
}
namespace Autodesk.Gis.Map.MapBook
{
	internal sealed unsafe partial class CMgdMapBookEventImpl
	{
		private void mapBookReactorAddRef(long f) => Module1.ReactorAddRef(ref m_bookReactor, this, f);
		private void mapBookReactorRelease(long f) => Module1.ReactorRelease(ref m_bookReactor, f);
		private void ReleaseResources() => Module1.ReactorFree(ref m_bookReactor);
	}
}
namespace Autodesk.Gis.Map.Ose
{
	public sealed unsafe partial class Connection
	{
		/// <summary>
		/// Clears only the bits in f. With m_nInitializedEvents at 6 and f at 2, the mask leaves 4
		/// and the reactor stays. A later release with 4 leaves 0, so the reactor is deleted and
		/// the field set to null, and any release after that returns early. The import and export
		/// releases below follow the same steps.
		/// </summary>
		private void ConnectionReactorRelease(long f) { if (m_ConnectionReactor == null) return; m_ConnectionReactor->m_nInitializedEvents &= ~f; if (m_ConnectionReactor->m_nInitializedEvents == 0) { Module1.delete(m_ConnectionReactor); m_ConnectionReactor = null; } }
		private void ImportReactorRelease(long f) { if (m_ImportReactor == null) return; m_ImportReactor->m_nInitializedEvents &= ~f; if (m_ImportReactor->m_nInitializedEvents == 0) { Module1.delete(m_ImportReactor); m_ImportReactor = null; } }
		private void ExportReactorRelease(long f) { if (m_ExportReactor == null) return; m_ExportReactor->m_nInitializedEvents &= ~f; if (m_ExportReactor->m_nInitializedEvents == 0) { Module1.delete(m_ExportReactor); m_ExportReactor = null; } }
	}
}
namespace Autodesk.Gis.Map.PE
{
	public unsafe partial class GeometryPE { private void DisposeInternal(bool disposing) => base.Dispose(disposing); }
	public unsafe partial class QueryPE { private void DisposeInternal(bool disposing) => base.Dispose(disposing); }
}
namespace Autodesk.Gis.Map.Project
{
	public sealed unsafe partial class DrawingSet
	{
		/// <summary>
		/// The flag is boxed, so any IConvertible value such as an int or an enum member is widened
		/// with Convert.ToInt64 before it reaches Module1.
		/// </summary>
		private void DrawingSetReactorAddRef(object f) => Module1.ReactorAddRef(ref m_DrawingSetReactor, this, Convert.ToInt64(f));
		private void DrawingSetReactorRelease(object f) => Module1.ReactorRelease(ref m_DrawingSetReactor, Convert.ToInt64(f));
		private void DisposeInternal(bool disposing) { Module1.ReactorFree(ref m_DrawingSetReactor); base.Dispose(disposing); }
	}
	public sealed unsafe partial class ProjectModel
	{
		private void OptionsReactorAddRef(int f) => Module1.ReactorAddRef(ref m_OptionsReactor, this, f);
		private void OptionsReactorRelease(int f) => Module1.ReactorRelease(ref m_OptionsReactor, f);
		private void ProjectReactorAddRef(int f) => Module1.ReactorAddRef(ref m_ProjectReactor, this, f);
		private void ProjectReactorRelease(int f) => Module1.ReactorRelease(ref m_ProjectReactor, f);
		private void EventReactorAddRef(int f) => Module1.ReactorAddRef(ref m_EventReactor, this, f);
		private void EventReactorRelease(int f) => Module1.ReactorRelease(ref m_EventReactor, f);
		/// <summary>
		/// Frees the options, project and event reactors in that order, then runs the base dispose.
		/// </summary>
		private void DisposeInternal(bool disposing) { Module1.ReactorFree(ref m_OptionsReactor); Module1.ReactorFree(ref m_ProjectReactor); Module1.ReactorFree(ref m_EventReactor); base.Dispose(disposing); }
	}
}
namespace Autodesk.Gis.Map.Query
{
	public unsafe partial class QueryLibrary
	{
		/// <summary>
		/// The same Convert.ToInt64 widening as DrawingSet applies to the boxed query-library flag.
		/// </summary>
		private void QueryLibraryReactorAddRef(object f) => Module1.ReactorAddRef(ref m_QueryLibraryReactor, this, Convert.ToInt64(f));
		private void QueryLibraryReactorRelease(object f) => Module1.ReactorRelease(ref m_QueryLibraryReactor, Convert.ToInt64(f));
		private void DisposeInternal(bool disposing) { Module1.ReactorFree(ref m_QueryLibraryReactor); base.Dispose(disposing); }
	}
}
