/*
 * Holds the enumerations and handler delegates for map import and export: how layer names are
 * given, which location option applies, how points are mapped and how output is stored. Each
 * enum's Wrapper attribute carries a native scoped name, and the four delegates take the sender
 * plus typed per-record event arguments.
 */
using System.Runtime;
using System.Runtime.CompilerServices;
using Autodesk.AutoCAD.Geometry;
using Autodesk.AutoCAD.Runtime;
using Autodesk.Gis.Map.Utilities;

namespace Autodesk.Gis.Map.ImportExport;

[Wrapper("AcMapIE::LayerNameType")]
public enum LayerNameType
{
	LayerNameDirect = 0,
	LayerNameIndirect = 1
}

[Wrapper("AcMapIE::LocationOption")]
public enum LocationOption
{
	DoNotUse = 0,
	UseScreenBoundary = 1,
	UseLocationWindow = 2
}

[Wrapper("AcMapIE::PointMappingType")]
public enum PointMappingType
{
	/// <summary>
	/// Zero is the invalid mapping, so a default-initialized PointMappingType reads as
	/// MapPointInvalid.
	/// </summary>
	MapPointInvalid = 0,
	MapPointToPoint = 1,
	MapPointToNamedBlock = 2,
	MapPointToBlockFromData = 3,
	MapPointToTextFromData = 4
}

public delegate void RecordExportedEventHandler(object sender, RecordExportedEventArgs e);

public delegate void RecordImportedEventHandler(object sender, RecordImportedEventArgs e);

public delegate void RecordReadyForExportEventHandler(object sender, RecordReadyForExportEventArgs e);

public delegate void RecordReadyForImportEventHandler(object sender, RecordReadyForImportEventArgs e);

[Wrapper("AcMapIE::StorageType")]
public enum StorageType
{
	Invalid = 0,
	FileAllEntityTypes = 1,
	FileMultiSelect = 2,
	FileOneEntityType = 3,
	FolderWithPrefix = 4,
	FolderNoPrefix = 5,
	FolderOneEntityType = 6,
	Database = 17
}
