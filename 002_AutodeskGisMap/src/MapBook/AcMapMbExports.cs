/*
 * Defines the enumerations and event-handler delegates for map books: tile adjacency, tiling and
 * tile-naming schemes, name schemas and tree types, map key and legend choices, template element
 * kinds, and a set of error-status codes. Most enums carry a Wrapper attribute with a native
 * scoped name; ErrorStatus does not. The delegates share the sender plus typed event-args shape
 * for map book and tile notifications.
 */
using System;
using System.Runtime;
using Autodesk.AutoCAD.Runtime;
using Autodesk.Gis.Map.Utilities;

namespace Autodesk.Gis.Map.MapBook;

/// <summary>
/// Members run clockwise from Top, so the opposite side is (value + 4) % 8: TopRight 1 gives (1 +
/// 4) % 8 = 5, which is BottomLeft.
/// </summary>
[Wrapper("AcMapMbMapBookManager::EAdjacentTile")]
public enum AdjacentTile
{
	Top = 0,
	TopRight = 1,
	Right = 2,
	BottomRight = 3,
	Bottom = 4,
	BottomLeft = 5,
	Left = 6,
	TopLeft = 7
}

/// <summary>
/// Codes fall into numeric bands: 0 to 13 for template and layout checks, the 50s for drawing and
/// source map state, the 100s for sheet sets, and 200 through 700 for tile generation, naming,
/// relationship building, XML filing and settings, where each round hundred names its own band.
/// </summary>
public enum ErrorStatus
{
	OK = 0,
	InvalidTemplateName = 1,
	InvalidLayoutName = 2,
	/// <summary>
	/// These two are declared ahead of 3 to 5; only the explicit numbers matter for casts,
	/// comparisons and stored values.
	/// </summary>
	AdjacentArrowNotFound = 6,
	TitleBlockNotFound = 7,
	TileViewportNotFound = 3,
	KeyViewportNotFound = 4,
	LegendViewportNotFound = 5,
	MultipleTileViewports = 8,
	MultipleKeyViewports = 9,
	MultipleLegendViewports = 10,
	NoDMLegend = 11,
	InvalidTitleBlockRedefinition = 12,
	InvalidAdjacentArrowBlockRedefinition = 13,
	DrawingHasNotBeenSaved = 50,
	DrawingHasBeenModified = 51,
	SourceMapNotFound = 52,
	SourceMapScaleNotFound = 53,
	SourceMapCannotReset = 54,
	InvalidSheetSetName = 100,
	SheetSetNotFound = 101,
	SheetSetOutOfSynch = 102,
	TileGeneratorGridRowsOrColsAreZero = 200,
	TileGeneratorGridVariableTileSizeNotSupported = 201,
	TileGeneratorGridEmptyExtents = 202,
	TileGeneratorIncorrectTileSettings = 203,
	TileNameGeneratorSettingsNull = 300,
	TileNameGeneratorExpressionFailed = 301,
	TileNameGeneratorSchemeUnknown = 302,
	TileNameGeneratorSettingsValueFail = 303,
	TileNameGeneratorSetTileNameFail = 304,
	TileNameGeneratorNotGridTiling = 305,
	TileRelationshipBuilder = 400,
	TileRelationshipBuilderTileAdjacencyFail = 401,
	TileRelationshipBuilderInvalidTable = 402,
	TileRelationshipBuilderUnknownRegion = 403,
	TileRelationshipBuilderRegionFail = 404,
	XmlFiler = 500,
	XmlFilerUnrecognizedSettings = 501,
	TileGeneratorSettings = 600,
	TileValueNotInitialized = 601,
	TileNameGeneratorSettings = 700,
	TileNameGeneratorBadAlphaSequence = 701
}

[Wrapper("AcMapMbTileNameGeneratorIndexer::EIndexOrientation")]
public enum IndexOrientation
{
	Unknown = 0,
	Row = 1,
	Column = 2
}

public delegate void MapBookAppendedEventHandler(object sender, MapBookAppendedEventArgs e);

public delegate void MapBookErasedEventHandler(object sender, MapBookErasedEventArgs e);

/// <summary>
/// General is zero, so HasFlag(General) is true for every value and must be tested with equality
/// instead. The other bits combine, e.g. TileSetModified | Regenerated is 3.
/// </summary>
[Flags]
[Wrapper("AcMapMbMapBook::EModificationType")]
public enum MapBookModificationTypes
{
	General = 0,
	TileSetModified = 1,
	Regenerated = 2,
	ModifyUndone = 4
}

public delegate void MapBookModifiedEventHandler(object sender, MapBookModifiedEventArgs e);

public delegate void MapBookSetCurrentEventHandler(object sender, MapBookSetCurrentEventArgs e);

[Wrapper("AcMapMbTileGeneratorSettings::ETilingScheme")]
public enum MapBookSource
{
	SourceUnknown = 0,
	SourceDMMap = 1,
	SourceModelSpace = 2,
	ImportOldPlot = 3
}

public delegate void MapBookTileModifiedEventHandler(object sender, MapBookTileModifiedEventArgs e);

public delegate void MapBookTileWillBeErasedEventHandler(object sender, MapBookTileWillBeErasedEventArgs e);

public delegate void MapBookTreeNodeModifiedEventHandler(object sender, MapBookTreeNodeModifiedEventArgs e);

public delegate void MapBookWillBeErasedEventHandler(object sender, MapBookWillBeErasedEventArgs e);

[Wrapper("AcMapMbMapSheetLayoutSettings::EMapKeyType")]
public enum MapKeyType
{
	None = 0,
	CurrentDrawing = 1,
	ExternalDrawing = 2,
	LinkedDrawing = 3
}

[Wrapper("AcMapMbMapSheetLayoutSettings::EMapLegendType")]
public enum MapLegendType
{
	None = 0,
	CurrentMap = 1,
	Box = 2
}

[Wrapper("AcMapMbTileSet::EMbNameSchema")]
public enum NameSchema
{
	NumericSequence = 0,
	AlphaSequence = 1,
	ByDataSequence = 2,
	Grid = 3,
	LastSchema = 4
}

[Wrapper("AcMapMbMapSheetTemplate::ETemplateElementType")]
public enum TemplateElementType
{
	MapView = 0,
	MapKey = 1,
	MapLegend = 2,
	AdjacentArrow = 3,
	TitleBlock = 4
}

[Wrapper("AcMapMbTileNameGeneratorSettings::ETileNamingScheme")]
public enum TileNamingScheme
{
	Unknown = 0,
	GridColumnRow = 1,
	GridSequential = 2,
	Sequential = 3,
	Data = 4
}

[Wrapper("AcMapMbTileGeneratorSettings::ETilingScheme")]
public enum TilingScheme
{
	Unknown = 0,
	Manual = 1,
	GridArea = 2,
	GridRowColumn = 3
}

[Wrapper("AcMapMbTileSet::EMbTreeType")]
public enum TreeType
{
	Sequence = 0,
	Alpha = 1,
	RowColumn = 2,
	ColumnRow = 3,
	Custom = 4
}
