/*
 * Defines the geometry, location and property kinds used by map query and geometry operations,
 * plus two opaque 16-byte NativeCppClass value types.
 */
using System.Runtime;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Geometry;
using Autodesk.AutoCAD.Runtime;
using Autodesk.Gis.Map.Utilities;

namespace Autodesk.Gis.Map.PE;

[Wrapper("AcMapGeometryPE::EGeometryType")]
public enum GeometryType
{
	Unsupported = 0,
	Point = 1,
	Polyline = 2,
	Polygon = 3
}

/// <summary>
/// LocationType and PropertyType start at 1, so default(T), which is 0, matches no named member.
/// </summary>
[Wrapper("AcMapQueryPE::ELocationType")]
public enum LocationType
{
	BoundingBox = 1,
	IntersectWith = 2,
	AbstractGeometry = 3
}

[Wrapper("AcMapQueryPE::EPropType")]
public enum PropertyType
{
	Elevation = 1,
	Thickness = 2,
	BlockId = 3,
	TextStyleId = 4,
	TextString = 5,
	Area = 6,
	Length = 7,
	Rotation = 8,
	Height = 9,
	Scale = 10,
	Width = 11,
	Bulge = 12,
	StartAngle = 13,
	EndAngle = 14,
	StartWidth = 15,
	EndWidth = 16,
	Radius = 17,
	ShapeName = 18,
	ShapeSize = 19,
	ImageName = 20,
	AttributeTag = 21,
	Point1 = 22,
	Point2 = 23,
	Point3 = 24,
	Point4 = 25
}

/// <summary>
/// The declared Size of 16 is twice the 8-byte long field, so the struct reserves bytes the field
/// does not name.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 16)]
[NativeCppClass]
internal struct UnmanagedGeometryPE
{
	private long value;
}

[StructLayout(LayoutKind.Sequential, Size = 16)]
[NativeCppClass]
internal struct UnmanagedQueryPE
{
	private long value;
}
