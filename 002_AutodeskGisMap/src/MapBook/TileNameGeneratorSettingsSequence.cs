/*
 * Wraps a native sequence tile-name settings object; the constructor passes the pointer and
 * autoDelete to the base, and GetImpObj casts the stored pointer to the native type.
 */
namespace Autodesk.Gis.Map.MapBook;

using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;

[Wrapper("AcMapMbTileNameGeneratorSettingsSequence")]
public sealed class TileNameGeneratorSettingsSequence : TileNameGeneratorSettings
{
  internal TileNameGeneratorSettingsSequence(IntPtr unmanagedPointer, bool autoDelete)
    : base(unmanagedPointer, autoDelete)
  {
  }

  internal unsafe AcMapMbTileNameGeneratorSettingsSequence* GetImpObj() => (AcMapMbTileNameGeneratorSettingsSequence*) base.UnmanagedObject.ToPointer();
}
