/*
 * Wraps a native grid tile-name settings object: the base class holds the pointer, GetImpObj
 * retypes it, and Separator reads through that typed pointer.
 */
namespace Autodesk.Gis.Map.MapBook;

using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;

[Wrapper("AcMapMbTileNameGeneratorSettingsGrid")]
public sealed class TileNameGeneratorSettingsGrid : TileNameGeneratorSettings
{
  internal TileNameGeneratorSettingsGrid(
    IntPtr unmanagedPointer,
    bool autoDelete)
    : base(unmanagedPointer, autoDelete)
  {
  }

  internal unsafe AcMapMbTileNameGeneratorSettingsGrid* GetImpObj() => (AcMapMbTileNameGeneratorSettingsGrid*) base.UnmanagedObject.ToPointer();

  /// <summary>
  /// Builds a new managed string from the native getter's character pointer on each read.
  /// </summary>
  public unsafe string Separator => new string(Module1.TileNameGeneratorSettingsGridGetSeparator(this.GetImpObj()));

  /// <summary>
  /// Unknown comes first, so it has the value zero.
  /// </summary>
  public enum GridNamingOrder
  {
    Unknown,
    LeftRightTopBottom,
    LeftRightBottomTop,
    RightLeftTopBottom,
    RightLeftBottomTop,
    TopBottomLeftRight,
    TopBottomRightLeft,
    BottomTopLeftRight,
    BottomTopRightLeft,
  }
}
