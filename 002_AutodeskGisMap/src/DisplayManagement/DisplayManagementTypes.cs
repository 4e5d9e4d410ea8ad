/*
 * Declares the display-management enums that mirror native enums, the event handler delegates, and
 * two opaque 24-byte native layouts. Each WrapperAttribute names the native type a managed type
 * stands for, so member order and numeric values have to stay in step with that type. Three small
 * partial members follow. DisplayManager's Project returns the stored project only while
 * m_disposed is 0, and null afterwards. Map gets its wrapper attribute, and the map event bridge
 * exposes its native map pointer.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.DisplayManagement
{
    /// <summary>
    /// Implicit values from 0; order must match the native enum named in the attribute.
    /// </summary>
    [WrapperAttribute("AcMapDMStyle::CachableProperty")]
    public enum CachableProperty
    {
        /// <summary>
        /// Undefined takes 0, so an unset CachableProperty reads as Undefined.
        /// </summary>
        Undefined,
        Tag,
        String,
        BlockName,
        ClassName,
        ImageName,
        LayerName,
        LinetypeName,
        PlotStyleName,
        ShapeName,
        TextStyleName,
        Url,
        TopologyName,
        /// <summary>
        /// Counting from Undefined at 0, Lineweight is 13, ColorAci 14 and TrueColor 15. Adding a
        /// member above them would renumber each one.
        /// </summary>
        Lineweight,
        ColorAci,
        TrueColor,
    }

    /// <summary>
    /// Each delegate in this file has the same shape: the raising object as sender and a typed
    /// event-args object.
    /// </summary>
    public delegate void CategoryAppendedEventHandler(
        object sender,
        CategoryAppendedEventArgs e);

    public delegate void CategoryModifiedEventHandler(
        object sender,
        CategoryModifiedEventArgs e);

    public delegate void CategoryUnappendedEventHandler(
        object sender,
        CategoryUnappendedEventArgs e);

    /// <summary>
    /// NotApplicable is 0 and is the default.
    /// </summary>
    [WrapperAttribute("AcMapDMStyle::CoExistenceFlags")]
    public enum CoExistenceFlags
    {
        NotApplicable,
        AllStyles,
        Singleton,
        /// <summary>
        /// AllStyles is 1, Singleton 2 and LikeKind 3.
        /// </summary>
        LikeKind,
    }

    /// <summary>
    /// Size=24 fixes the managed size to match the native object. The single 8-byte field covers
    /// only the first 8 bytes and is not read here.
    /// </summary>
    [NativeCppClass, StructLayout(LayoutKind.Sequential, Size=24)]
    struct ConcreteProjectReactor
    {
        long poc;
    }

    public delegate void CurrentScaleModifiedEventHandler(
        object sender,
        CurrentScaleModifiedEventArgs e);

    public delegate void DismissStylizationBeginEventHandler(
        object sender,
        DismissStylizationBeginEventArgs e);

    public delegate void DismissStylizationCancelEventHandler(
        object sender,
        DismissStylizationCancelEventArgs e);

    public delegate void DismissStylizationEndEventHandler(
        object sender,
        DismissStylizationEndEventArgs e);

    /// <summary>
    /// Flag set: TextOnTop | HatchOnBottom gives 3. Zero, with neither ordering applied, is
    /// unnamed.
    /// </summary>
    [Flags]
    [WrapperAttribute("AcMapDMMap::DOMode")]
    public enum DrawOrderModes
    {
        TextOnTop = 1,
        /// <summary>
        /// HatchOnBottom alone is 2. Test a mode with a bit mask rather than ==, because 3 holds
        /// both bits and is not equal to either named value.
        /// </summary>
        HatchOnBottom = 2,
    }

    public delegate void ItemAppendedEventHandler(
        object sender,
        ItemAppendedEventArgs e);

    public delegate void ItemErasedEventHandler(
        object sender,
        ItemErasedEventArgs e);

    public delegate void ItemModifiedEventHandler(
        object sender,
        ItemModifiedEventArgs e);

    public delegate void MapAppendedEventHandler(
        object sender,
        MapAppendedEventArgs e);

    public delegate void MapGoodByeEventHandler(
        object sender,
        MapGoodByeEventArgs e);

    public delegate void MapSetCurrentBeginEventHandler(
        object sender,
        MapSetCurrentBeginEventArgs e);

    public delegate void MapSetCurrentEndEventHandler(
        object sender,
        MapSetCurrentEndEventArgs e);

    public delegate void MapSetCurrentFailsEventHandler(
        object sender,
        MapSetCurrentFailsEventArgs e);

    public delegate void MapUnappendedEventHandler(
        object sender,
        MapUnappendedEventArgs e);

    public delegate void ScaleAddedEventHandler(
        object sender,
        ScaleAddedEventArgs e);

    /// <summary>
    /// Opaque native layout: Size=24 must keep matching the native object, and the field only gives
    /// the struct a body.
    /// </summary>
    [NativeCppClass, StructLayout(LayoutKind.Sequential, Size=24)]
    struct ScaleChangeReactor
    {
        long pod;
    }

    public delegate void ScaleChangedEventHandler(
        object sender,
        ScaleChangedEventArgs e);

    public delegate void ScaleErasedEventHandler(
        object sender,
        ScaleErasedEventArgs e);

    public delegate void ScaleModifiedEventHandler(
        object sender,
        ScaleModifiedEventArgs e);

    /// <summary>
    /// Idle is 0, so a default Status reads as idle.
    /// </summary>
    [WrapperAttribute("AcMapDMDisplayManagement::EDMStatus")]
    public enum Status
    {
        Idle,
        /// <summary>
        /// Processing is 1.
        /// </summary>
        Processing,
    }

    public delegate void StyleAppendedEventHandler(
        object sender,
        StyleAppendedEventArgs e);

    public delegate void StyleAppendedToCategoryEventHandler(
        object sender,
        StyleAppendedToCategoryEventArgs e);

    public delegate void StyleErasedEventHandler(
        object sender,
        StyleErasedEventArgs e);

    public delegate void StyleModifiedEventHandler(
        object sender,
        StyleModifiedEventArgs e);

    public delegate void StyleReferenceAppendedEventHandler(
        object sender,
        StyleReferenceAppendedEventArgs e);

    public delegate void StyleReferenceErasedEventHandler(
        object sender,
        StyleReferenceErasedEventArgs e);

    public delegate void StyleReferenceModifiedEventHandler(
        object sender,
        StyleReferenceModifiedEventArgs e);

    public delegate void StyleUnappendedEventHandler(
        object sender,
        StyleUnappendedEventArgs e);

    [WrapperAttribute("AcMapThematicTableColumnKey")]
    public enum ThematicTableColumnKey
    {
        /// <summary>
        /// DataValue is 0 and Annotation is 10. Inserting a key in the middle would renumber every
        /// key after it and break the match with the native column key enum.
        /// </summary>
        DataValue,
        LegendText,
        Color,
        Linestyle,
        Block,
        Text,
        Hatch,
        Linetype,
        Lineweight,
        Plotstyle,
        Annotation,
    }

    /// <summary>
    /// Begin, Cancel and End have separate delegates, each with its own event-args type, so
    /// handlers can subscribe to one stage only.
    /// </summary>
    public delegate void UpdateStylizationBeginEventHandler(
        object sender,
        UpdateStylizationBeginEventArgs e);

    public delegate void UpdateStylizationCancelEventHandler(
        object sender,
        UpdateStylizationCancelEventArgs e);

    public delegate void UpdateStylizationEndEventHandler(
        object sender,
        UpdateStylizationEndEventArgs e);
}
namespace Autodesk.Gis.Map.DisplayManagement
{
    public sealed partial class DisplayManager { internal Autodesk.Gis.Map.Project.ProjectModel Project => m_disposed == 0 ? m_pProject : null; }
}
namespace Autodesk.Gis.Map.DisplayManagement
{
    [WrapperAttribute("AcMapDMMap")] public sealed partial class Map { }
}
namespace Autodesk.Gis.Map.DisplayManagement
{
    internal sealed unsafe partial class CMgdDMMapEventImpl { internal AcMapDMMap* Native => m_unmanaged; }
}
