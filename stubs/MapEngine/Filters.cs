// Stand-in for the native GIS engine: object filters.
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

/// <summary>
/// Filter getters and setters keep their values in EngineStore's state for the block. A reset
/// removes the key, so the matching getter then returns null. A mask, flag or count that was never
/// set reads as zero or false.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcDbBasicFilter
{
	internal static char* GetBlocks(AcDbBasicFilter* a0) => EngineStore.Str(a0, "Blocks");
	internal static char* GetFeatureClasses(AcDbBasicFilter* a0) => EngineStore.Str(a0, "FeatureClasses");
	internal static char* GetLayers(AcDbBasicFilter* a0) => EngineStore.Str(a0, "Layers");
	internal static Autodesk.Gis.Map.Filters.BasicFilter.LayerStatus GetLayersStatusMask(AcDbBasicFilter* a0) => (Autodesk.Gis.Map.Filters.BasicFilter.LayerStatus)EngineStore.Get<int>(a0, "LayersStatusMask");
	internal static int ResetBlocks(AcDbBasicFilter* a0) => EngineStore.Remove(a0, "Blocks");
	internal static int ResetFeatureClasses(AcDbBasicFilter* a0) => EngineStore.Remove(a0, "FeatureClasses");
	internal static int ResetLayers(AcDbBasicFilter* a0) => EngineStore.Remove(a0, "Layers");
	internal static int SetLayersStatusMask(AcDbBasicFilter* a0, AcDbBasicFilter.LayerStatus a1) => EngineStore.Set(a0, "LayersStatusMask", (int)a1);
	internal enum LayerStatus {  }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcDbObjectFilter
{
	internal static bool GetActive(AcDbObjectFilter* a0) => EngineStore.Get<bool>(a0, "Active");
	internal static int SetActive(AcDbObjectFilter* a0, bool a1) => EngineStore.Set(a0, "Active", a1);
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcDbObjectFilterGroup
{
	public int GetCount() { fixed (void* p = &this) return EngineStore.Get<int>(p, "Count"); }
}
