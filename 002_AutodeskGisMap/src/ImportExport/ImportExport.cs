/*
 * Declares the enums and event delegates used by Map import and export, each enum tagged by
 * WrapperAttribute with a native AcMapIE type name. ExportClassMappingType, GeometryType and
 * ImportExportErrorCode reserve 0 for Invalid, so a default value is recognisably unset. Both
 * delegates take a sender and a record-error argument object.
 */
using System;
using System.Runtime.CompilerServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.ImportExport
{
    [WrapperAttribute("AcMapIE::ExportClassMapping")]
    public enum ExportClassMappingType
    {
        Invalid,
        SingleClass,
        ByLayer,
        ByObjectClass,
        ByObjectData,
        ByLinkTemplate,
    }

    /// <summary>
    /// String is first at 0 and Invalid is last at 11, so unlike the other enums here a default
    /// ExportDataType is String rather than Invalid.
    /// </summary>
    [WrapperAttribute("AcMapIE::DataType")]
    public enum ExportDataType
    {
        String,
        Decimal,
        Float,
        Double,
        Short,
        Long,
        Boolean,
        Date,
        Unknown,
        LongLong,
        Raster,
        Invalid,
    }

    public delegate void ExportRecordErrorEventHandler(
        object sender,
        ExportRecordErrorEventArgs e);

    /// <summary>
    /// This enum is not marked [Flags], so the combined kinds are separate members: Point | Line
    /// gives 2 | 3 = 3, which is Line, not Point_Line (6).
    /// </summary>
    [WrapperAttribute("AcMapIE::GeometryType")]
    public enum GeometryType
    {
        Invalid,
        All,
        Point,
        Line,
        Polygon,
        Text,
        Point_Line,
        Point_Polygon,
        Line_Polygon,
    }

    [WrapperAttribute("AcMapIE::ImportDataMapping")]
    public enum ImportDataMapping
    {
        NoImportMapping,
        NewObjectDataOnly,
        ExistingObjectDataOnly,
        LinkTemplate,
        LinkOnly,
    }

    /// <summary>
    /// Invalid is 0 and OK is 1, so a default or zeroed code is Invalid, and success must be tested
    /// as == OK.
    /// </summary>
    [WrapperAttribute("AcMapIE::ErrCode")]
    public enum ImportExportErrorCode
    {
        Invalid,
        OK,
        Fail,
        OutOfMemory,
        FileError,
        DialogNotAvailable,
        TableNotSet,
        ClassNotSet,
        BadFieldName,
        BadTableName,
        ConflictWithTarget,
        Conflict,
        ConflictWithKey,
        NotInitialized,
        BadParameters,
        InvalidWindow,
        InvalidMapping,
        NoBlocksInDrawing,
        CannotModifySchema,
        ClassExists,
        InvalidDataStore,
    }

    public delegate void ImportRecordErrorEventHandler(
        object sender,
        ImportRecordErrorEventArgs e);
}
