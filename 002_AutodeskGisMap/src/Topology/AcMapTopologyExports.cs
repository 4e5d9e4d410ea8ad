/*
 * Defines the topology enums: audit results, creation options, full-edge direction, open mode and
 * status, marker shapes, scope and topology kinds. Several of them are [Flags] bit sets.
 */
using System;
using System.Runtime;
using Autodesk.AutoCAD.Geometry;
using Autodesk.AutoCAD.Runtime;
using Autodesk.Gis.Map.Utilities;

namespace Autodesk.Gis.Map.Topology;

[Flags]
[Wrapper("AcMapTopology::EAuditResults")]
public enum AuditResults
{
	/// <summary>
	/// No member is zero, so 0 means neither bit is set and 3 means Incorrect and Incomplete
	/// together.
	/// </summary>
	Incorrect = 1,
	Incomplete = 2
}

[Wrapper("AcMapTopology::ECreateOptions")]
[Flags]
public enum CreateOptions
{
	StopAtMultipleCentroid = 1,
	IgnoreIncompleteArea = 2,
	HighlightErrors = 4,
	UsePersistentMarkers = 8,
	HighlightSliverPolygons = 16
}

[Wrapper("AcMapTopoFullEdge::EDirection")]
public enum FullEdgeDirection
{
	Bidirection = 0,
	Forward = 1,
	/// <summary>
	/// Backward is -1, the negation of Forward, and zero stands for both directions.
	/// </summary>
	Backward = -1
}

[Wrapper("AcMapTopology::EOpenMode")]
public enum OpenMode
{
	ForRead = 0,
	ForWrite = 1
}

[Wrapper("AcMapTopology::EStatus")]
public enum Status
{
	Closed = 0,
	OpenForRead = 1,
	OpenForWrite = 2
}

[Wrapper("ETopologyMarkType")]
public enum TopologyMarkType
{
	MarkOctagon = 1,
	MarkTriangle = 2,
	MarkRhombus = 3,
	MarkSquare = 4
}

[Wrapper("AcMapTopologyManager::ETopologyScope")]
public enum TopologyScope
{
	CurrentDwg = 1,
	SourceDwg = 2
}

[Flags]
[Wrapper("ETopology")]
public enum TopologyTypes
{
	Point = 1,
	Linear = 2,
	Polygon = 4,
	Logical = 8,
	/// <summary>
	/// 0x10 is 16, the next bit after Logical 8, so all five kinds can be combined without overlap.
	/// </summary>
	Fixed = 0x10
}
