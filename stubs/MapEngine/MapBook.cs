// Stand-in for the native GIS engine: map book.
global using static MapBookNative;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;
using Autodesk.Gis.Map.Constants;

[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcDbDictionaryIterator { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapMbError
{
	internal enum EMbStatus {  }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapMbMapBook { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapMbMapBookManager
{
	internal enum EAdjacentTile {  }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapMbMapSheetLayoutSettings
{
	internal enum EMapKeyType {  }
	internal enum EMapLegendType {  }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapMbMapSheetTemplate { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapMbTile { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapMbTileGenerator { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapMbTileGeneratorSettings
{
	internal enum EMapBookSource {  }
	internal enum ETilingScheme {  }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapMbTileGeneratorSettingsArea { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapMbTileGeneratorSettingsGrid { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapMbTileGeneratorSettingsManual { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapMbTileNameGenerator { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapMbTileNameGeneratorSettings
{
	internal enum ETileNamingScheme {  }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapMbTileNameGeneratorSettingsData { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapMbTileNameGeneratorSettingsGrid { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapMbTileNameGeneratorSettingsSequence { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapMbTileSet
{
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapContainer { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapContainerIterator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapTileIterator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapTreeNode { }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CBookReactorImp { }
internal unsafe partial class Module1
{
	/// <summary>Whether the engine holds map books for the database.</summary>
	internal static bool BookManagerHasMapBookData(AcDbDatabase* a0) => EngineStore.Get<List<object>>(a0, "MapBooks")?.Count > 0;
	/// <summary>The tile generator settings and the book the engine's next map book work uses.</summary>
	internal static int BookManagerSetMapBookDMEnvironment(AcMapMbTileGeneratorSettings* a0) => EngineStore.Set(AcMapGetSession(), "MapBookDMEnvironment", (IntPtr)a0);
	internal static int BookManagerSetMapBookEnvironment(AcMapMbMapBook* a0) => EngineStore.Set(AcMapGetSession(), "MapBookEnvironment", (IntPtr)a0);
	/// <summary>
	/// This stub always gives a null pointer, whatever grid naming settings it is handed, where the
	/// engine returns the separator text those settings hold.
	/// </summary>
	internal static char* TileNameGeneratorSettingsGridGetSeparator(AcMapMbTileNameGeneratorSettingsGrid* a0) => default;
}
internal static unsafe class MapBookNative
{
	internal static char* AcMapMbMapBook_getName(AcMapMbMapBook* a0) => EngineStore.Str(a0, "Name");
	internal static char* AcMapMbMapBook_getSheetSetFileName(AcMapMbMapBook* a0) => EngineStore.Str(a0, "SheetSetFileName");
	internal static char* AcMapMbMapBook_getSheetSetSubsetName(AcMapMbMapBook* a0) => EngineStore.Str(a0, "SheetSetSubsetName");
	internal static int AcMapMbMapBook_setNorthDirection(AcMapMbMapBook* a0, double a1) => EngineStore.Set(a0, "NorthDirection", a1);
	internal static int AcMapMbMapBook_showGridObjects(AcMapMbMapBook* a0, bool a1) => EngineStore.Set(a0, "ShowGridObjects", a1);
	static AcMapMbError* s_mbErrors;
	static AcMapMbError* MbErrors => s_mbErrors != null ? s_mbErrors : (s_mbErrors = EngineStore.New<AcMapMbError>());
	/// <summary>Statuses of things a book can still be made without: missing optional sheet parts, a drawing or sheet set not in step.</summary>
	static readonly int[] s_mbWarnings = { 4, 5, 6, 7, 11, 51, 102 };
	internal static bool AcMapMbError_isError(AcMapMbError.EMbStatus a0) => a0 != 0 && !AcMapMbError_isWarning(a0);
	internal static bool AcMapMbError_isSuccess(AcMapMbError.EMbStatus a0) => a0 == 0;
	internal static bool AcMapMbError_isWarning(AcMapMbError.EMbStatus a0) => Array.IndexOf(s_mbWarnings, (int)a0) >= 0;
	/// <summary>The status's name in words, e.g. "Title block not found".</summary>
	internal static char* AcMapMbError_message(AcMapMbError.EMbStatus a0)
	{
		var w = Regex.Split(((Autodesk.Gis.Map.MapBook.ErrorStatus)a0).ToString(), "(?<=[a-z])(?=[A-Z])");
		EngineStore.Set(MbErrors, "Message", string.Join(" ", w.Select((x, i) => i == 0 ? x : x.ToLowerInvariant())));
		return EngineStore.Str(MbErrors, "Message");
	}
	/// <summary>Pushes the status on the engine's error stack.</summary>
	internal static void AcMapMbError_pushErrorMessage(AcMapMbError.EMbStatus a0) => Module1.Items(MbErrors).Add(a0);
	/// <summary>The error type of the status last pushed: no message, warning or error.</summary>
	internal static int AcMapMbError_errorType()
	{
		var l = Module1.Items(MbErrors);
		var s = l.Count == 0 ? 0 : (AcMapMbError.EMbStatus)l[l.Count - 1];
		return (int)(AcMapMbError_isSuccess(s) ? ErrorType.AdeNoMessage : AcMapMbError_isWarning(s) ? ErrorType.AdeWarning : ErrorType.AdeError);
	}
	internal static char* AcMapMbMapSheetLayoutSettings_getAdjacentArrowBlockName(AcMapMbMapSheetLayoutSettings* a0) => EngineStore.Str(a0, "AdjacentArrowBlockName");
	internal static AcMapMbMapSheetLayoutSettings.EMapKeyType AcMapMbMapSheetLayoutSettings_getKeyType(AcMapMbMapSheetLayoutSettings* a0) => EngineStore.Get<AcMapMbMapSheetLayoutSettings.EMapKeyType>(a0, "KeyType");
	internal static AcMapMbMapSheetLayoutSettings.EMapLegendType AcMapMbMapSheetLayoutSettings_getLegendType(AcMapMbMapSheetLayoutSettings* a0) => EngineStore.Get<AcMapMbMapSheetLayoutSettings.EMapLegendType>(a0, "LegendType");
	internal static char* AcMapMbMapSheetLayoutSettings_getMapKeyExternalFileName(AcMapMbMapSheetLayoutSettings* a0) => EngineStore.Str(a0, "MapKeyExternalFileName");
	internal static char* AcMapMbMapSheetLayoutSettings_getMapKeyLayerPattern(AcMapMbMapSheetLayoutSettings* a0) => EngineStore.Str(a0, "MapKeyLayerPattern");
	internal static char* AcMapMbMapSheetLayoutSettings_getTemplateFileName(AcMapMbMapSheetLayoutSettings* a0) => EngineStore.Str(a0, "TemplateFileName");
	internal static char* AcMapMbMapSheetLayoutSettings_getTemplateLayoutName(AcMapMbMapSheetLayoutSettings* a0) => EngineStore.Str(a0, "TemplateLayoutName");
	internal static char* AcMapMbMapSheetLayoutSettings_getTitleBlockName(AcMapMbMapSheetLayoutSettings* a0) => EngineStore.Str(a0, "TitleBlockName");
	internal static int AcMapMbMapSheetLayoutSettings_includeAdjacentArrows(AcMapMbMapSheetLayoutSettings* a0, bool a1) => EngineStore.Set(a0, "IncludeAdjacentArrows", a1);
	internal static int AcMapMbMapSheetLayoutSettings_includeTitleBlock(AcMapMbMapSheetLayoutSettings* a0, bool a1) => EngineStore.Set(a0, "IncludeTitleBlock", a1);
	internal static bool AcMapMbMapSheetLayoutSettings_isIncludeAdjacentArrows(AcMapMbMapSheetLayoutSettings* a0) => EngineStore.Get<bool>(a0, "IncludeAdjacentArrows");
	internal static bool AcMapMbMapSheetLayoutSettings_isIncludeTitleBlock(AcMapMbMapSheetLayoutSettings* a0) => EngineStore.Get<bool>(a0, "IncludeTitleBlock");
	internal static int AcMapMbMapSheetLayoutSettings_setKeyType(AcMapMbMapSheetLayoutSettings* a0, AcMapMbMapSheetLayoutSettings.EMapKeyType a1) => EngineStore.Set(a0, "KeyType", a1);
	internal static int AcMapMbMapSheetLayoutSettings_setLegendType(AcMapMbMapSheetLayoutSettings* a0, AcMapMbMapSheetLayoutSettings.EMapLegendType a1) => EngineStore.Set(a0, "LegendType", a1);
	/// <summary>
	/// This stub closes nothing and always returns 0, where the engine's close releases the open
	/// map sheet template.
	/// </summary>
	internal static int AcMapMbMapSheetTemplate_close(AcMapMbMapSheetTemplate* a0) => default;
	internal static char* AcMapMbTile_getName(AcMapMbTile* a0) => EngineStore.Str(a0, "Name");
	internal static char* AcMapMbTile_getSheetHandle(AcMapMbTile* a0) => EngineStore.Str(a0, "SheetHandle");
	internal static uint AcMapMbTile_getTileId(AcMapMbTile* a0) => EngineStore.Get<uint>(a0, "TileId");
	internal static int AcMapMbTile_getTileSet(AcMapMbTile* a0) => EngineStore.Get<int>(a0, "TileSet");
	internal static bool AcMapMbTile_isEnabled(AcMapMbTile* a0) => EngineStore.Get<bool>(a0, "Enabled");
	/// <summary>
	/// This stub records no neighbour and always returns 0, so nothing stored here links the tile
	/// to the given tile id in that direction, where the engine sets that neighbour on the tile.
	/// </summary>
	internal static int AcMapMbTile_setAdjacentTile(AcMapMbTile* a0, uint a1, AcMapMbMapBookManager.EAdjacentTile a2) => default;
	internal static int AcMapMbTileGeneratorSettings_disableEmptyTiles(AcMapMbTileGeneratorSettings* a0, bool a1) => EngineStore.Set(a0, "DisableEmptyTiles", a1);
	internal static AcMapMbTileGeneratorSettings.ETilingScheme AcMapMbTileGeneratorSettings_getActiveTilingScheme(AcMapMbTileGeneratorSettings* a0) => EngineStore.Get<AcMapMbTileGeneratorSettings.ETilingScheme>(a0, "ActiveTilingScheme");
	internal static char* AcMapMbTileGeneratorSettings_getDMMapName(AcMapMbTileGeneratorSettings* a0) => EngineStore.Str(a0, "DMMapName");
	internal static double AcMapMbTileGeneratorSettings_getDMScaleFactor(AcMapMbTileGeneratorSettings* a0) => EngineStore.Get<double>(a0, "DMScaleFactor");
	/// <summary>
	/// This stub leaves the array as it was and returns 0, even after setIntersectEntitySet has
	/// stored a set, where the engine's getter fills the array with the stored entity ids.
	/// </summary>
	internal static int AcMapMbTileGeneratorSettings_getIntersectEntitySet(AcMapMbTileGeneratorSettings* a0, NativeObjectIdArray* a1) => default;
	internal static AcMapMbTileGeneratorSettings.EMapBookSource AcMapMbTileGeneratorSettings_getMapBookSource(AcMapMbTileGeneratorSettings* a0) => EngineStore.Get<AcMapMbTileGeneratorSettings.EMapBookSource>(a0, "MapBookSource");
	internal static double AcMapMbTileGeneratorSettings_getOverlapPercent(AcMapMbTileGeneratorSettings* a0) => EngineStore.Get<double>(a0, "OverlapPercent");
	internal static double AcMapMbTileGeneratorSettings_getScaleFactor(AcMapMbTileGeneratorSettings* a0) => EngineStore.Get<double>(a0, "ScaleFactor");
	internal static int AcMapMbTileGeneratorSettings_intersectEntities(AcMapMbTileGeneratorSettings* a0, bool a1) => EngineStore.Set(a0, "IntersectEntities", a1);
	internal static bool AcMapMbTileGeneratorSettings_isDisableEmptyTiles(AcMapMbTileGeneratorSettings* a0) => EngineStore.Get<bool>(a0, "DisableEmptyTiles");
	internal static bool AcMapMbTileGeneratorSettings_isIntersectEntities(AcMapMbTileGeneratorSettings* a0) => EngineStore.Get<bool>(a0, "IntersectEntities");
	internal static int AcMapMbTileGeneratorSettings_setActiveTilingScheme(AcMapMbTileGeneratorSettings* a0, AcMapMbTileGeneratorSettings.ETilingScheme a1) => EngineStore.Set(a0, "ActiveTilingScheme", a1);
	internal static int AcMapMbTileGeneratorSettings_setIntersectEntitySet(AcMapMbTileGeneratorSettings* a0, NativeObjectIdArray* a1) => EngineStore.Set(a0, "IntersectEntitySet", (IntPtr)a1);
	internal static int AcMapMbTileGeneratorSettings_setMapBookSource(AcMapMbTileGeneratorSettings* a0, AcMapMbTileGeneratorSettings.EMapBookSource a1) => EngineStore.Set(a0, "MapBookSource", a1);
	internal static int AcMapMbTileGeneratorSettings_setOverlapPercent(AcMapMbTileGeneratorSettings* a0, double a1) => EngineStore.Set(a0, "OverlapPercent", a1);
	internal static int AcMapMbTileGeneratorSettings_setScaleFactor(AcMapMbTileGeneratorSettings* a0, double a1) => EngineStore.Set(a0, "ScaleFactor", a1);
	internal static int AcMapMbTileGeneratorSettings_syncDMScaleFactor(AcMapMbTileGeneratorSettings* a0, double a1) => EngineStore.Set(a0, "DMScaleFactor", a1);
	internal static int AcMapMbTileGeneratorSettingsGrid_getNumberOfColumns(AcMapMbTileGeneratorSettingsGrid* a0) => EngineStore.Get<int>(a0, "NumberOfColumns");
	internal static int AcMapMbTileGeneratorSettingsGrid_getNumberOfRows(AcMapMbTileGeneratorSettingsGrid* a0) => EngineStore.Get<int>(a0, "NumberOfRows");
	internal static int AcMapMbTileGeneratorSettingsGrid_setNumberOfColumns(AcMapMbTileGeneratorSettingsGrid* a0, uint a1) => EngineStore.Set(a0, "NumberOfColumns", a1);
	internal static int AcMapMbTileGeneratorSettingsGrid_setNumberOfRows(AcMapMbTileGeneratorSettingsGrid* a0, uint a1) => EngineStore.Set(a0, "NumberOfRows", a1);
	/// <summary>
	/// As with the intersect set, this stub returns 0 without filling the array, even after
	/// setSelectedTileBoundaries has stored one, where the engine hands back the stored boundary
	/// ids.
	/// </summary>
	internal static int AcMapMbTileGeneratorSettingsManual_getSelectedTileBoundaries(AcMapMbTileGeneratorSettingsManual* a0, NativeObjectIdArray* a1) => default;
	internal static int AcMapMbTileGeneratorSettingsManual_setSelectedTileBoundaries(AcMapMbTileGeneratorSettingsManual* a0, NativeObjectIdArray* a1) => EngineStore.Set(a0, "SelectedTileBoundaries", (IntPtr)a1);
	internal static int AcMapMbTileNameGeneratorSettings_countDisabledTiles(AcMapMbTileNameGeneratorSettings* a0, bool a1) => EngineStore.Set(a0, "CountDisabledTiles", a1);
	internal static AcMapMbTileNameGeneratorSettings.ETileNamingScheme AcMapMbTileNameGeneratorSettings_getTileNamingScheme(AcMapMbTileNameGeneratorSettings* a0) => EngineStore.Get<AcMapMbTileNameGeneratorSettings.ETileNamingScheme>(a0, "TileNamingScheme");
	internal static bool AcMapMbTileNameGeneratorSettings_isCountDisabledTiles(AcMapMbTileNameGeneratorSettings* a0) => EngineStore.Get<bool>(a0, "CountDisabledTiles");
	internal static int AcMapMbTileNameGeneratorSettings_setTileNamingScheme(AcMapMbTileNameGeneratorSettings* a0, AcMapMbTileNameGeneratorSettings.ETileNamingScheme a1) => EngineStore.Set(a0, "TileNamingScheme", a1);
	internal static char* AcMapMbTileNameGeneratorSettingsData_getExpression(AcMapMbTileNameGeneratorSettingsData* a0) => EngineStore.Str(a0, "Expression");
	/// <summary>
	/// This stub builds no adjacency data and always returns 0; AcMapMbTile_getTileSet and the tile
	/// getters see no change from it.
	/// </summary>
	internal static int AcMapMbTileSet_buildAdjacentInfo(AcMapMbTileSet* a0) => default;
	/// <summary>
	/// This stub removes no tile and always returns 0, whatever the id and flag, where the engine's
	/// erase takes that tile out of the set.
	/// </summary>
	internal static int AcMapMbTileSet_erase(AcMapMbTileSet* a0, uint a1, bool a2) => default;
	internal static int AcMapMbTileSet_setAdjacentProperties(AcMapMbTileSet* a0) => default;
}
