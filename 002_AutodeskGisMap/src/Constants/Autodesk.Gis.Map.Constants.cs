/*
 * Flags for a drawing's status; active and locked combine as 0x5.
 */
using System;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Constants;

[Wrapper("AcMap::EAdeDwgStatus")]
[Flags]
public enum AdeDwgStatus
{
	DwgInactive = 0x0,
	DwgActive = 0x1,
	DwgLocked = 0x4
}
