// Stand-in for the native GIS engine: display management (maps, styles, elements), and its commands at the host command line (DMMAP, DMCURRENT, DMERASE, DMCATEGORY, DMSTYLE).
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Collections.Generic;
using System.Linq;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.Gis.Map.DisplayManagement;

/// <summary>
/// Imitates the native display-management engine by storing each object's state as named entries in
/// EngineStore, keyed by the object's address. Most style setters and clearers fire a
/// style-modified callback on the owning project's DisplayManager. Scale-threshold edits and scale
/// changes fire map reactor callbacks, each chosen by a mask bit. Thresholds stay sorted and
/// unique. Per-scale settings use the largest threshold not above the given scale, or 0 if there is
/// none; with thresholds 100, 500 and 1000, a scale of 750 uses 500. DisplayEngine's host commands
/// add and erase maps, set the current map, and add categories and styles, each firing a project
/// callback.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 24)] internal unsafe struct AcCmColor { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcDbDatabase { }
/// <summary>An id mapping: the pairs (source id, id of the clone) of the objects cloned through it.</summary>
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcDbIdMapping
{
	/// <summary>Copies each drawing object of the array into its drawing; an id that stands for none is the engine's invalid input.</summary>
	public int DeepCloneObjects(NativeObjectIdArray* a0)
	{
		fixed (void* p = &this)
		{
			if (p == null || a0 == null) return DisplayEngine.eNullPtr;
			var ids = EntityIds.Ids((IntPtr)a0);
			if (ids.Any(i => EntityIds.Entity(i) == null)) return DisplayEngine.eInvalidInput;
			foreach (var i in ids) Module1.Items(p).Add(new System.Collections.DictionaryEntry(i, EntityIds.IdOf(EntityIds.Entity(i).Copy())));
			return 0;
		}
	}
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapAnnotAlteration { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMAllDrawOrderItemsIterator { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMAllItemsIterator { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMAllStyleReferencesIterator { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMAttachedDwgsQueryDataSourceDescriptor { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMAttachedDwgsQueryElement { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMBaseElement { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMCurrentDwgQueryElement { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMDataSourceDescriptor { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMDefaultStyle
{
	public int ClearFade() { fixed (void* p = &this) return DisplayEngine.Modified(p, EngineStore.Remove(p, "Fade")); }
	public AcMapDMDefaultStyle.DefaultStyleType GetStyleType() { fixed (void* p = &this) return EngineStore.Get<AcMapDMDefaultStyle.DefaultStyleType>(p, "StyleType"); }
	public bool IsFadeCleared() { fixed (void* p = &this) return !EngineStore.Has(p, "Fade"); }
	public int SetFade(byte a0) { fixed (void* p = &this) return DisplayEngine.Modified(p, EngineStore.Set(p, "Fade", a0)); }
	public int SetStyleType(AcMapDMDefaultStyle.DefaultStyleType a0) { fixed (void* p = &this) return EngineStore.Set(p, "StyleType", a0); }
	internal enum DefaultStyleType {  }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMElement
{
	public int ExcludeEntitiesFromStylization(NativeObjectIdArray* a0) => default;
	public void FilterOutStylizationEntities(NativeObjectIdArray* a0, NativeObjectIdArray* a1) { }
	public AcMapDMAllStyleReferencesIterator* GetStyleReferenceIterator(double a0, bool a1, bool a2) => default;
	public bool IsStylized() { fixed (void* p = &this) return EngineStore.Get<bool>(p, "Stylized"); }
	public bool IsUniqueStyleSet(double a0) => default;
	public int MakeStyleSetUnique(bool a0, double a1) => default;
	public int QueueObjectsForRegenerate() => default;
	public int RemoveEntitiesFromStylizationExclusion(NativeObjectIdArray* a0) => default;
	public int RemoveStyle(AcMapDMAllStyleReferencesIterator* a0) => default;
	public int SetAcquiredEntities(NativeObjectIdArray* a0) { fixed (void* p = &this) return EngineStore.Set(p, "AcquiredEntities", (IntPtr)a0); }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMEntityStyle
{
	internal static int clearColor(AcMapDMEntityStyle* a0) => DisplayEngine.Modified(a0, EngineStore.Remove(a0, "Color"));
	internal static int clearLineWeight(AcMapDMEntityStyle* a0) => DisplayEngine.Modified(a0, EngineStore.Remove(a0, "LineWeight"));
	internal static int clearLinetype(AcMapDMEntityStyle* a0) => DisplayEngine.Modified(a0, EngineStore.Remove(a0, "Linetype"));
	internal static int clearLinetypeScale(AcMapDMEntityStyle* a0) => DisplayEngine.Modified(a0, EngineStore.Remove(a0, "LinetypeScale"));
	internal static int clearPlotstyleName(AcMapDMEntityStyle* a0) => DisplayEngine.Modified(a0, EngineStore.Remove(a0, "PlotstyleName"));
	internal static bool isColorCleared(AcMapDMEntityStyle* a0) => !EngineStore.Has(a0, "Color");
	internal static bool isLineWeightCleared(AcMapDMEntityStyle* a0) => !EngineStore.Has(a0, "LineWeight");
	internal static bool isLinetypeCleared(AcMapDMEntityStyle* a0) => !EngineStore.Has(a0, "Linetype");
	internal static bool isLinetypeScaleCleared(AcMapDMEntityStyle* a0) => !EngineStore.Has(a0, "LinetypeScale");
	internal static bool isPlotstyleNameCleared(AcMapDMEntityStyle* a0) => !EngineStore.Has(a0, "PlotstyleName");
	internal static int setLineWeight(AcMapDMEntityStyle* a0, AcDb.LineWeight a1) => DisplayEngine.Modified(a0, EngineStore.Set(a0, "LineWeight", a1));
	internal static int setLinetypeScale(AcMapDMEntityStyle* a0, double a1) => a1 <= 0 ? DisplayEngine.eInvalidInput : DisplayEngine.Modified(a0, EngineStore.Set(a0, "LinetypeScale", a1));
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMFeatureDataSourceDescriptor
{
	internal static AcMapDMFeatureDataSourceDescriptor* operator_new(AcMapDMFeatureDataSourceDescriptor* a0) => DisplayEngine.Made(a0);
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMFeatureElement { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMGisDataSourceDescriptor { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMGisElement { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMGisGridElement { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMGroup
{
	public bool HasChildrenInSpecifiedVisibleState(bool a0, double a1) => default;
	public long NewIterator(bool a0, bool a1) { fixed (void* p = &this) return DisplayEngine.Iterator<AcMapDMAllItemsIterator>(p, a0); }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMItem
{
	public AcMapDMItem.ELegendDetailLevel GetLegendDetailLevel() { fixed (void* p = &this) return EngineStore.Get<AcMapDMItem.ELegendDetailLevel>(p, "LegendDetailLevel"); }
	public AcMapProject* GetMapProject() { fixed (void* p = &this) return (AcMapProject*)EngineStore.Ptr(p, "MapProject"); }
	public void SetLegendDetailLevel(AcMapDMItem.ELegendDetailLevel a0) { fixed (void* p = &this) EngineStore.Set(p, "LegendDetailLevel", a0); }
	internal enum ELegendDetailLevel {  }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMLayerDataSourceDescriptor
{
	internal static AcMapDMLayerDataSourceDescriptor* operator_new(AcMapDMLayerDataSourceDescriptor* a0) => DisplayEngine.Made(a0);
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMLayerElement { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMLegend { }
/// <summary>A display map: its scale thresholds (ascending), current scale, per-scale link and linetype settings, draw-order state; changes fire its reactors.</summary>
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMMap
{
	void* P { get { fixed (void* p = &this) return p; } }
	List<object> T => DisplayEngine.ListAt(P, "Scales");
	public void ActivateDrawOrder() => EngineStore.Set(P, "DrawOrderDefined", true);
	public long GetReverseEnumerator(bool a0, bool a1) => DisplayEngine.Iterator<AcMapDMAllDrawOrderItemsIterator>(P, false);
	public int addScaleThreshold(double a0, double a1) => Add(a0, false);
	public int copyScaleThreshold(double a0, double a1) => T.Contains(a1) ? Add(a0, true) : DisplayEngine.eInvalidInput;
	int Add(double s, bool copy)
	{
		if (s <= 0 || T.Contains(s)) return DisplayEngine.eInvalidInput;
		T.Add(s); T.Sort();
		var p = P; DisplayEngine.MapFire(p, 1 << 4, m => m.FireScaleAdded(new ScaleAddedEventArgs(s, copy)));
		return 0;
	}
	public double currentScaleThreshold() => getThresholdFor(getCurrentScale());
	public bool drawOrderFixingSuspended() => EngineStore.Get<int>(P, "Suspended") > 0;
	public double getCurrentScale() => EngineStore.Get<double>(P, "CurrentScale");
	public int getDrawOrderMode() => EngineStore.Get<int>(P, "DrawOrderMode");
	public double getLinetypeScale(double a0) => EngineStore.Get<double>(P, "Ltscale@" + getThresholdFor(a0));
	public char* getTableStyle() => EngineStore.Str(P, "TableStyle");
	public double getThresholdFor(double a0) { double r = 0; foreach (double t in T) if (t <= a0) r = t; return r; }
	public bool getThumbnailFraming() => EngineStore.Get<bool>(P, "ThumbnailFraming");
	public bool isDrawOrderDefined() => EngineStore.Get<bool>(P, "DrawOrderDefined");
	public bool isLinkToFileEnabled(double a0) => EngineStore.Get<bool>(P, "Link@" + getThresholdFor(a0));
	public bool isStylized() => EngineStore.Get<bool>(P, "Stylized");
	public int modifyScaleThreshold(double a0, double a1)
	{
		int i = T.IndexOf(a0);
		if (i < 0 || a1 <= 0 || T.Contains(a1)) return DisplayEngine.eInvalidInput;
		T[i] = a1; T.Sort();
		var p = P; DisplayEngine.MapFire(p, 1 << 6, m => m.FireScaleModified(new ScaleModifiedEventArgs(a1, a0)));
		return 0;
	}
	public int removeScaleThreshold(double a0) => T.IndexOf(a0) is int i && i >= 0 ? removeScaleThreshold((ulong)i) : DisplayEngine.eInvalidInput;
	public int removeScaleThreshold(ulong a0)
	{
		if (a0 >= (ulong)T.Count) return DisplayEngine.eInvalidIndex;
		var s = (double)T[(int)a0]; T.RemoveAt((int)a0);
		var p = P; DisplayEngine.MapFire(p, 1 << 5, m => m.FireScaleErased(new ScaleErasedEventArgs(s)));
		return 0;
	}
	public int requery()
	{
		var p = P; var w = (Map)DisplayEngine.Wrap(p);
		DisplayEngine.MapFire(p, 1 << 16, m => m.FireUpdateStylizationBegin(new UpdateStylizationBeginEventArgs(w)));
		EngineStore.Set(p, "Stylized", true);
		DisplayEngine.MapFire(p, 1 << 18, m => m.FireUpdateStylizationEnd(new UpdateStylizationEndEventArgs(w)));
		return 0;
	}
	public int resumeFixingDrawOrder(bool a0) { int n = Math.Max(0, EngineStore.Get<int>(P, "Suspended") - 1); EngineStore.Set(P, "Suspended", n); return n; }
	public int save(void* a0, int a1) => default;
	public int scaleThresholdCount() => T.Count;
	public int setCurrentScale(double a0, bool a1) => DisplayEngine.SetScale(P, a0);
	public int setCurrentScaleThresholdIndex(ulong a0) => a0 < (ulong)T.Count ? DisplayEngine.SetScale(P, (double)T[(int)a0]) : DisplayEngine.eInvalidIndex;
	public void setDrawOrderMode(int a0) => EngineStore.Set(P, "DrawOrderMode", a0);
	public int setLinetypeScale(double a0, double a1) => a0 > 0 ? EngineStore.Set(P, "Ltscale@" + getThresholdFor(a1), a0) : DisplayEngine.eInvalidInput;
	public int setLinkToFileEnabled(bool a0, double a1) => EngineStore.Set(P, "Link@" + getThresholdFor(a1), a0);
	public int setThumbnailDimensions(double a0, double a1) => a0 > 0 && a1 > 0 ? EngineStore.Set(P, "Thumbnail", new[] { a0, a1 }) : DisplayEngine.eInvalidInput;
	public void setThumbnailFraming(bool a0) => EngineStore.Set(P, "ThumbnailFraming", a0);
	public int suspendFixingDrawOrder() { int n = EngineStore.Get<int>(P, "Suspended") + 1; EngineStore.Set(P, "Suspended", n); return n; }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMMapIterator { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMMapManager { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMMapReactor
{
	internal enum AcAcMapDMMapReactor0 { DMMAP_REACTOR_ITEM_APPENDED_CB_MASK = 1 << 0, DMMAP_REACTOR_ITEM_ERASED_CB_MASK = 1 << 1, DMMAP_REACTOR_ITEM_MODIFIED_CB_MASK = 1 << 2, DMMAP_REACTOR_CURRENTSCALE_MODIFIED_CB_MASK = 1 << 3, DMMAP_REACTOR_SCALE_ADDED_CB_MASK = 1 << 4, DMMAP_REACTOR_SCALE_ERASED_CB_MASK = 1 << 5, DMMAP_REACTOR_SCALE_MODIFIED_CB_MASK = 1 << 6, DMMAP_REACTOR_STYLE_APPENDED_CB_MASK = 1 << 7, DMMAP_REACTOR_STYLE_ERASED_CB_MASK = 1 << 8, DMMAP_REACTOR_STYLE_MODIFIED_CB_MASK = 1 << 9, DMMAP_REACTOR_STYLE_REFERENCE_APPENDED_CB_MASK = 1 << 10, DMMAP_REACTOR_STYLE_REFERENCE_ERASED_CB_MASK = 1 << 11, DMMAP_REACTOR_STYLE_REFERENCE_MODIFIED_CB_MASK = 1 << 12, DMMAP_REACTOR_STYLIZATION_DISMISS_BEGIN_CB_MASK = 1 << 13, DMMAP_REACTOR_STYLIZATION_DISMISS_CANCEL_CB_MASK = 1 << 14, DMMAP_REACTOR_STYLIZATION_DISMISS_END_CB_MASK = 1 << 15, DMMAP_REACTOR_STYLIZATION_UPDATE_BEGIN_CB_MASK = 1 << 16, DMMAP_REACTOR_STYLIZATION_UPDATE_CANCEL_CB_MASK = 1 << 17, DMMAP_REACTOR_STYLIZATION_UPDATE_END_CB_MASK = 1 << 18 }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMQueryDataSourceDescriptor { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMRasterDataSourceDescriptor
{
	internal static AcMapDMRasterDataSourceDescriptor* createInstance() => EngineStore.New<AcMapDMRasterDataSourceDescriptor>();
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMRasterElement { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMRasterStyle
{
	internal static int clearBrightness(AcMapDMRasterStyle* a0) => DisplayEngine.Modified(a0, EngineStore.Remove(a0, "Brightness"));
	internal static int clearContrast(AcMapDMRasterStyle* a0) => DisplayEngine.Modified(a0, EngineStore.Remove(a0, "Contrast"));
	internal static int clearFade(AcMapDMRasterStyle* a0) => DisplayEngine.Modified(a0, EngineStore.Remove(a0, "Fade"));
	internal static int clearTransparency(AcMapDMRasterStyle* a0) => DisplayEngine.Modified(a0, EngineStore.Remove(a0, "Transparency"));
	internal static bool isBrightnessCleared(AcMapDMRasterStyle* a0) => !EngineStore.Has(a0, "Brightness");
	internal static bool isContrastCleared(AcMapDMRasterStyle* a0) => !EngineStore.Has(a0, "Contrast");
	internal static bool isFadeCleared(AcMapDMRasterStyle* a0) => !EngineStore.Has(a0, "Fade");
	internal static bool isTransparencyCleared(AcMapDMRasterStyle* a0) => !EngineStore.Has(a0, "Transparency");
	internal static int setBrightness(AcMapDMRasterStyle* a0, sbyte a1) => DisplayEngine.Modified(a0, EngineStore.Set(a0, "Brightness", a1));
	internal static int setContrast(AcMapDMRasterStyle* a0, sbyte a1) => DisplayEngine.Modified(a0, EngineStore.Set(a0, "Contrast", a1));
	internal static int setFade(AcMapDMRasterStyle* a0, sbyte a1) => DisplayEngine.Modified(a0, EngineStore.Set(a0, "Fade", a1));
	internal static int setTransparency(AcMapDMRasterStyle* a0, bool a1) => DisplayEngine.Modified(a0, EngineStore.Set(a0, "Transparency", a1));
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMSEAnnotationStyle
{
	internal static bool colorIsExpression(AcMapDMSEAnnotationStyle* a0) => default;
	internal static int getColor(AcMapDMSEAnnotationStyle* a0, AcCmColor* a1) => DisplayEngine.GetColor(a0, a1);
	internal static bool isSymbolStyle(AcMapDMSEAnnotationStyle* a0) => EngineStore.Get<bool>(a0, "SymbolStyle");
	internal static bool layerIsExpression(AcMapDMSEAnnotationStyle* a0) => default;
	internal static bool lineWeightIsExpression(AcMapDMSEAnnotationStyle* a0) => default;
	internal static bool linetypeIsExpression(AcMapDMSEAnnotationStyle* a0) => default;
	internal static bool rotationIsExpression(AcMapDMSEAnnotationStyle* a0) => default;
	internal static bool scaleIsExpression(AcMapDMSEAnnotationStyle* a0) => default;
	internal static int setColor(AcMapDMSEAnnotationStyle* a0, AcCmColor* a1) => DisplayEngine.SetColor(a0, a1);
	internal static int setLineWeight(AcMapDMSEAnnotationStyle* a0, AcDb.LineWeight a1) => DisplayEngine.Modified(a0, EngineStore.Set(a0, "LineWeight", a1));
	internal static int setRotation(AcMapDMSEAnnotationStyle* a0, double a1) => DisplayEngine.Modified(a0, EngineStore.Set(a0, "Rotation", a1));
	internal static int setScale(AcMapDMSEAnnotationStyle* a0, double a1) => DisplayEngine.Modified(a0, EngineStore.Set(a0, "Scale", a1));
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMSEHatchStyle
{
	internal static bool colorIsExpression(AcMapDMSEHatchStyle* a0) => default;
	internal static int getColor(AcMapDMSEHatchStyle* a0, AcCmColor* a1) => DisplayEngine.GetColor(a0, a1);
	internal static bool layerIsExpression(AcMapDMSEHatchStyle* a0) => default;
	internal static bool rotationIsExpression(AcMapDMSEHatchStyle* a0) => default;
	internal static bool scaleIsExpression(AcMapDMSEHatchStyle* a0) => default;
	internal static int setColor(AcMapDMSEHatchStyle* a0, AcCmColor* a1) => DisplayEngine.SetColor(a0, a1);
	internal static int setRotation(AcMapDMSEHatchStyle* a0, double a1) => DisplayEngine.Modified(a0, EngineStore.Set(a0, "Rotation", a1));
	internal static int setScale(AcMapDMSEHatchStyle* a0, double a1) => DisplayEngine.Modified(a0, EngineStore.Set(a0, "Scale", a1));
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMSETextStyle
{
	internal static bool colorIsExpression(AcMapDMSETextStyle* a0) => default;
	internal static int getColor(AcMapDMSETextStyle* a0, AcCmColor* a1) => DisplayEngine.GetColor(a0, a1);
	internal static bool heightIsExpression(AcMapDMSETextStyle* a0) => default;
	internal static bool justificationIsExpression(AcMapDMSETextStyle* a0) => default;
	internal static bool layerIsExpression(AcMapDMSETextStyle* a0) => default;
	internal static bool rotationIsExpression(AcMapDMSETextStyle* a0) => default;
	internal static int setHeight(AcMapDMSETextStyle* a0, double a1) => DisplayEngine.Modified(a0, EngineStore.Set(a0, "Height", a1));
	internal static int setJustification(AcMapDMSETextStyle* a0, AcMapDMSETextStyle.Justification a1) => DisplayEngine.Modified(a0, EngineStore.Set(a0, "Justification", a1));
	internal static int setRotation(AcMapDMSETextStyle* a0, double a1) => DisplayEngine.Modified(a0, EngineStore.Set(a0, "Rotation", a1));
	internal static bool styleIsExpression(AcMapDMSETextStyle* a0) => default;
	internal enum Justification {  }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMStyle
{
	public long DecrementRef() { fixed (void* p = &this) { long n = Math.Max(0, EngineStore.Get<long>(p, "Refs") - 1); EngineStore.Set(p, "Refs", n); return n; } }
	public AcMapProject* GetProject() { fixed (void* p = &this) return (AcMapProject*)EngineStore.Ptr(p, "Project"); }
	public long IncrementRef() { fixed (void* p = &this) { long n = EngineStore.Get<long>(p, "Refs") + 1; EngineStore.Set(p, "Refs", n); return n; } }
	public bool IsMultiplyReferenced() { fixed (void* p = &this) return EngineStore.Get<long>(p, "Refs") > 1; }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMStyleCategory { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMStyleLibrary { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMStyleReference
{
	public bool GetEnabled() { fixed (void* p = &this) return EngineStore.Get<bool>(p, "Enabled"); }
	public bool IsUnique() { fixed (void* p = &this) return EngineStore.Get<bool>(p, "Unique"); }
	public void MakeUnique() { }
	public int SetEnabled(bool a0) { fixed (void* p = &this) return EngineStore.Set(p, "Enabled", a0); }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMStylizationEntityStyle { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMThematicStyle { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMThematicTable { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMThematicTableItemAnnotation { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMThematicTableItemBlock
{
	internal static void assign(AcMapDMThematicTableItemBlock* a0, AcMapDMThematicTableItemBlock* a1) { }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMThematicTableItemColor
{
	internal static void assign(AcMapDMThematicTableItemColor* a0, AcMapDMThematicTableItemColor* a1) { }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMThematicTableItemDataValue
{
	internal static void assign(AcMapDMThematicTableItemDataValue* a0, AcMapDMThematicTableItemDataValue* a1) { }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMThematicTableItemHatch
{
	internal static void assign(AcMapDMThematicTableItemHatch* a0, AcMapDMThematicTableItemHatch* a1) { }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMThematicTableItemLegendText
{
	internal static void assign(AcMapDMThematicTableItemLegendText* a0, AcMapDMThematicTableItemLegendText* a1) { }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMThematicTableItemLinestyle
{
	internal static void assign(AcMapDMThematicTableItemLinestyle* a0, AcMapDMThematicTableItemLinestyle* a1) { }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMThematicTableItemLinetype
{
	internal static void assign(AcMapDMThematicTableItemLinetype* a0, AcMapDMThematicTableItemLinetype* a1) { }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMThematicTableItemLineweight
{
	internal static void assign(AcMapDMThematicTableItemLineweight* a0, AcMapDMThematicTableItemLineweight* a1) { }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMThematicTableItemPlotstyle
{
	internal static void assign(AcMapDMThematicTableItemPlotstyle* a0, AcMapDMThematicTableItemPlotstyle* a1) { }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMThematicTableItemText
{
	internal static void assign(AcMapDMThematicTableItemText* a0, AcMapDMThematicTableItemText* a1) { }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMThematicTableRow { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMTopoElement { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMTopoElementDataSourceDescriptor
{
	internal static AcMapDMTopoElementDataSourceDescriptor* operator_new(AcMapDMTopoElementDataSourceDescriptor* a0) => DisplayEngine.Made(a0);
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMTopoQueryDataSourceDescriptor { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDMTopoQueryElement { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDisplayManager
{
	internal static uint getStatus() => DisplayEngine.Writing > 0 ? 1u : 0u;
	internal static bool hasDMData(AcMapProject* a0) => DisplayEngine.ListAt(a0, "dm:maps").Count > 0 || EngineStore.Ptr(a0, "dm:lib") is var l && l != null && Module1.Items(l).Count > 0;
	internal static void onBeginWritingToDataStore(AcDbDatabase* a0) => DisplayEngine.Writing++;
	internal static void onEndWritingToDataStore(AcDbDatabase* a0) { if (DisplayEngine.Writing > 0) DisplayEngine.Writing--; }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapHatchAlteration { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapProject { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapPropertyAlteration { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapPropertyAlterationDefinition { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapRangeLibrary { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapRangeLine { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapRangeTable { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapTextAlteration { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CDMMapReactorImpl { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CMapDMMapManager
{
	internal static uint mapCount(AcMapDMMapManager* a0) => default;
	internal static nint mapGetEnumerator(AcMapDMMapManager* a0) => default;
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CMapDMStyleCategory
{
	internal static int move(AcMapDMStyleCategory* a0, ushort a1, ushort a2) => DisplayEngine.Move(a0, a1, a2, 256, d => d.FireCategoryModified(new CategoryModifiedEventArgs((StyleCategory)DisplayEngine.Wrap(a0))));
	internal static int removeAt(AcMapDMStyleCategory* a0, ushort a1) => DisplayEngine.RemoveAt(a0, a1, 1024, (d, s) => d.FireStyleUnappended(new StyleUnappendedEventArgs((Style)s, true)));
	internal static ushort styleCount(AcMapDMStyleCategory* a0) => (ushort)Module1.Items(a0).Count;
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CMapDMStyleLibrary
{
	internal static ushort categoryCount(AcMapDMStyleLibrary* a0) => (ushort)Module1.Items(a0).Count;
	internal static int move(AcMapDMStyleLibrary* a0, ushort a1, ushort a2) => DisplayEngine.Move(a0, a1, a2, 0, null);
	internal static int removeAt(AcMapDMStyleLibrary* a0, ushort a1) => DisplayEngine.RemoveAt(a0, a1, 128, (d, c) => d.FireCategoryUnappended(new CategoryUnappendedEventArgs((StyleLibrary)DisplayEngine.Wrap(a0), (StyleCategory)c, true)));
}
namespace AcDb
{
	internal enum LineWeight {  }
}
internal unsafe partial class Module1
{
	internal static AcMapDMGisElement* GisElementConstruct(AcMapDMGisElement* a0) => DisplayEngine.Made(a0);
	internal static AcMapDMGisDataSourceDescriptor* GisDataSourceDescriptorConstruct(AcMapDMGisDataSourceDescriptor* a0) => DisplayEngine.Made(a0);
	internal static AcMapDMGisGridElement* GisGridElementConstruct(AcMapDMGisGridElement* a0) => DisplayEngine.Made(a0);
	internal static void ThematicTableRowInitialize(AcMapDMThematicTableRow* a0) { }
	internal static void ThematicTableItemAnnotationAssign(AcMapDMThematicTableItemAnnotation* a0, AcMapDMThematicTableItemAnnotation* a1) { }
}

/// <summary>Each project's display-management data (maps, current map, style library of categories of styles), the engine commands that change it, and the project reactor callbacks the changes fire.</summary>
internal static unsafe class DisplayEngine
{
	internal const int eNullPtr = 2, eInvalidInput = 3, eInvalidIndex = 5;
	/// <summary>A constructor run in place: the block becomes an engine object of its class.</summary>
	internal static T* Made<T>(T* p) where T : unmanaged { RXObject.NativeClass[(IntPtr)p] = typeof(T).Name; return p; }
	internal static long Iterator<T>(void* owner, bool forward) where T : unmanaged { var it = Module1.NewIterator<T>(owner); var l = new List<object>(Module1.Items(owner)); if (!forward) l.Reverse(); EngineStore.State(it)["items"] = l; return (long)it; }
	internal static int GetColor(void* style, void* c) { if (c == null) return eNullPtr; if (EngineStore.Ptr(style, "Color") is var s && s != null) foreach (var k in EngineStore.State(s)) EngineStore.State(c)[k.Key] = k.Value; return 0; }
	internal static int SetColor(void* style, void* c) { if (c == null) return eNullPtr; EngineStore.Free(EngineStore.Ptr(style, "Color")); EngineStore.Set(style, "Color", (IntPtr)EngineStore.Clone(c)); return Modified(style, 0); }
	internal static Autodesk.AutoCAD.Colors.Color NewColor() => (Autodesk.AutoCAD.Colors.Color)DisposableWrapper.Create(typeof(Autodesk.AutoCAD.Colors.Color), (IntPtr)EngineStore.New<AcCmColor>(), true);
	internal static int Writing;
	internal static List<object> ListAt(void* p, string key) { var l = EngineStore.Get<List<object>>(p, key); if (l == null) EngineStore.Set(p, key, l = new List<object>()); return l; }
	internal static void* Lib(void* p) { var l = EngineStore.Ptr(p, "dm:lib"); if (l == null) { l = New<AcMapDMStyleLibrary>(p, null); EngineStore.Set(p, "dm:lib", (IntPtr)l); } return l; }
	static T* New<T>(void* p, string name) where T : unmanaged => (T*)New(p, name, typeof(T).Name);
	static void* New(void* p, string name, string cls) { var o = EngineStore.New(8, cls); EngineStore.Set(o, "Project", (IntPtr)p); EngineStore.Set(o, "MapProject", (IntPtr)p); EngineStore.Set(o, "Name", name); return o; }
	internal static object Wrap(void* o) => Module1.Wrap((IntPtr)o);
	static void* Proj(void* o) => EngineStore.Ptr(o, "Project");
	internal static void Fire(void* proj, long flag, Action<DisplayManager> f) => Session.Fire(flag == 4096 ? "ScaleChangeReactor" : "ConcreteProjectReactor", flag, o => { if (o is DisplayManager d && d.Project?.UnmanagedObject == (IntPtr)proj) f(d); });
	internal static int Modified(void* style, int r) { Fire(Proj(style), 2048, d => d.FireStyleModified(new StyleModifiedEventArgs((Style)Wrap(style)))); return r; }
	internal static int SetScale(void* map, double s)
	{
		if (s <= 0) return eInvalidInput;
		double old = EngineStore.Get<double>(map, "CurrentScale");
		EngineStore.Set(map, "CurrentScale", s);
		Fire(Proj(map), 4096, d => d.FireScaleChanged(new ScaleChangedEventArgs()));
		MapFire(map, 1 << 3, m => m.FireCurrentScaleModified(new CurrentScaleModifiedEventArgs((Map)Wrap(map), old, s)));
		return 0;
	}
	internal static void MapFire(void* map, long flag, Action<CMgdDMMapEventImpl> f) => Session.Fire("CDMMapReactorImpl", flag, o => { if (o is CMgdDMMapEventImpl m && m.Native == map) f(m); });
	internal static int Move(void* o, int a, int b, long flag, Action<DisplayManager> f)
	{
		var l = Module1.Items(o);
		if (a >= l.Count || b >= l.Count) return eInvalidIndex;
		var x = l[a]; l.RemoveAt(a); l.Insert(b, x);
		if (f != null) Fire(Proj(o), flag, f);
		return 0;
	}
	internal static int RemoveAt(void* o, int i, long flag, Action<DisplayManager, object> f)
	{
		var l = Module1.Items(o);
		if (i >= l.Count) return eInvalidIndex;
		var x = Wrap((void*)(IntPtr)l[i]); l.RemoveAt(i);
		Fire(Proj(o), flag, d => f(d, x));
		return 0;
	}
	internal static void* Active() { foreach (IntPtr p in SyncProjects()) if (EngineStore.Get<bool>((void*)p, "Active")) return (void*)p; throw new InvalidOperationException("No drawing"); }
	static string Ask(string prompt) => Autodesk.AutoCAD.Host.Ask(prompt)?.Trim() is string s && s != "" ? s : throw new OperationCanceledException();
	static void* Find(List<object> l, string name) { foreach (IntPtr o in l) if (string.Equals(EngineStore.Get<string>((void*)o, "Name"), name, StringComparison.OrdinalIgnoreCase)) return (void*)o; throw new ArgumentException("No such item: " + name); }
	[CommandMethod("DMMAP")] static void AddMap()
	{
		var p = Active(); var n = Ask("New map name: "); var l = ListAt(p, "dm:maps");
		foreach (IntPtr o in l) if (string.Equals(EngineStore.Get<string>((void*)o, "Name"), n, StringComparison.OrdinalIgnoreCase)) throw new ArgumentException("Map exists: " + n);
		var m = New<AcMapDMMap>(p, n); l.Add((IntPtr)m);
		Fire(p, 1, d => d.FireMapAppended(new MapAppendedEventArgs((Map)Wrap(m))));
	}
	[CommandMethod("DMCURRENT")] static void SetCurrent()
	{
		var p = Active(); var m = Find(ListAt(p, "dm:maps"), Ask("Map name: "));
		Fire(p, 4, d => d.FireMapSetCurrentBegin(new MapSetCurrentBeginEventArgs((Map)Wrap(m))));
		if (Writing > 0) { Fire(p, 16, d => d.FireMapSetCurrentFails(new MapSetCurrentFailsEventArgs((Map)Wrap(m)))); return; }
		EngineStore.Set(p, "dm:current", (IntPtr)m);
		Fire(p, 8, d => d.FireMapSetCurrentEnd(new MapSetCurrentEndEventArgs((Map)Wrap(m))));
	}
	[CommandMethod("DMERASE")] static void EraseMap()
	{
		var p = Active(); var l = ListAt(p, "dm:maps"); var m = Find(l, Ask("Map name: "));
		l.Remove((IntPtr)m);
		if (EngineStore.Ptr(p, "dm:current") == m) EngineStore.Remove(p, "dm:current");
		Fire(p, 2, d => d.FireMapUnappended(new MapUnappendedEventArgs((Map)Wrap(m), true)));
		Fire(p, 32, d => d.FireMapGoodBye(new MapGoodByeEventArgs((Map)Wrap(m))));
		EngineStore.Free(m);
	}
	[CommandMethod("DMCATEGORY")] static void AddCategory()
	{
		var p = Active(); var lib = Lib(p); var c = New<AcMapDMStyleCategory>(p, Ask("New category name: "));
		Module1.Items(lib).Add((IntPtr)c);
		Fire(p, 64, d => d.FireCategoryAppended(new CategoryAppendedEventArgs((StyleLibrary)Wrap(lib), (StyleCategory)Wrap(c))));
	}
	[CommandMethod("DMSTYLE")] static void AddStyle()
	{
		var p = Active(); var a = Ask("Category, new style name [and kind: Entity, Raster, Default, Annotation, Hatch, Text]: ").Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
		var c = Find(Module1.Items(Lib(p)), a[0]);
		var k = a.Length > 2 ? char.ToUpper(a[2][0]) + a[2].Substring(1).ToLower() : "Entity";
		var cls = (k == "Annotation" || k == "Hatch" || k == "Text" ? "AcMapDMSE" : "AcMapDM") + k + "Style";
		if (a.Length < 2 || RXObject.WrapperType(cls) == null) throw new ArgumentException("Style name or kind");
		var s = New(p, a[1], cls);
		Module1.Items(c).Add((IntPtr)s);
		Fire(p, 512, d => d.FireStyleAppendedToCategory(new StyleAppendedToCategoryEventArgs((StyleCategory)Wrap(c), (Style)Wrap(s))));
	}
}
