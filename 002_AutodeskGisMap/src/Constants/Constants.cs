/*
 * Declares the value sets the Map API uses for drawing update status, query building, property
 * alteration, preferences, table kinds and error reporting, each tagged by WrapperAttribute with
 * the name of a native AcMap type. Most enums number their members by position from zero, so each
 * number depends on member order. ConditionOperator, JoinOperator, RangeOperator, SaveQueryOptions
 * and SaveSetObjectTypes start at 1 and so have no member for the default value 0. Four enums
 * carry [Flags], with a bit per member apart from a zero member, so their members can be combined
 * with bitwise OR. ErrorCode is the largest: its codes sit in numbered bands, including a negative
 * run and one number shared by two names.
 */
using System;
using System.Runtime.CompilerServices;
using Autodesk.AutoCAD.Runtime;
namespace Autodesk.Gis.Map.Constants
{
    /// <summary>
    /// The named values are 0, 1 and 4, so a status of 5 means both reload and requery are set.
    /// Test each bit with a mask or HasFlag rather than with equality, since 5 equals neither named
    /// member. No member has the value 2.
    /// </summary>
    [Flags]
    [WrapperAttribute("AcMap::EAdeDwgUpdateStatus")]
    public enum AdeDwgUpdateStatus
    {
        /// <summary>
        /// Zero means no flag is set, so compare against DwgNotUpdated with equality;
        /// HasFlag(DwgNotUpdated) returns true for every value and cannot detect it.
        /// </summary>
        DwgNotUpdated = 0,
        DwgShouldBeReloaded = 1,
        DwgShouldBeRequeried = 4,
    }

    /// <summary>
    /// Values are positional from AlterationBlockName at 0 to AlterationAnnotation at 16. Appending
    /// a member keeps the existing numbers, while inserting or reordering shifts every later one.
    /// </summary>
    [WrapperAttribute("AcMap::EAlterationType")]
    public enum AlterationType
    {
        AlterationBlockName,
        AlterationColor,
        AlterationLayer,
        AlterationRotation,
        AlterationElevation,
        AlterationHeight,
        AlterationLineType,
        AlterationScale,
        AlterationStyle,
        AlterationText,
        AlterationThickness,
        AlterationWidth,
        AlterationTextEntity,
        AlterationHatch,
        AlterationLineWeight,
        AlterationPlotStyle,
        AlterationAnnotation,
    }

    /// <summary>
    /// Values run 1 to 6 with no zero member, so default(ConditionOperator) or a zeroed field holds
    /// 0, which Enum.IsDefined reports as undefined. RangeOperator reuses the same six names and
    /// numbers, e.g. ConditionLess and RangeLess are both 4.
    /// </summary>
    [WrapperAttribute("AcMap::EConditionOperator")]
    public enum ConditionOperator
    {
        ConditionEqual = 1,
        ConditionGreat = 2,
        ConditionGreatOrEqual = 3,
        ConditionLess = 4,
        ConditionLessOrEqual = 5,
        ConditionNotEqual = 6,
    }

    /// <summary>
    /// Positional: DataIrd is 0 and DataObjectProperties is 5.
    /// </summary>
    [WrapperAttribute("AcMap::EDataQueryType")]
    public enum DataQueryType
    {
        DataIrd,
        DataAttribute,
        DataLinkTemplate,
        DataEed,
        DataFeature,
        DataObjectProperties,
    }

    /// <summary>
    /// UnknownType is 0, so a default or zeroed DataType reads as unknown rather than as Integer.
    /// </summary>
    [WrapperAttribute("AcMap::EDataType")]
    public enum DataType
    {
        UnknownType,
        Integer,
        Real,
        Character,
        Point,
    }

    /// <summary>
    /// Codes are grouped into bands rather than one sequence. OK is 0, the general codes follow
    /// implicitly up to ErrorFileIOFatalError at 23, and explicit bands then start at 200, 1000,
    /// 1100, 1200 and so on up to 4000. Because the bands leave gaps, casting an arbitrary integer
    /// can yield a value with no name, and ToString then returns only the number.
    /// </summary>
    [WrapperAttribute("AcMap::EErrorCode")]
    public enum ErrorCode
    {
        /// <summary>
        /// OK is the only zero value, so code == OK is the success test. The negative codes further
        /// down mean a check such as code &gt; OK would let those failures through.
        /// </summary>
        OK,
        Error,
        ErrorBadInput,
        ErrorObjectNotFound,
        ErrorOutOfMemory,
        ErrorObjNotInitialized,
        ErrorWrongType,
        ErrorWrongProject,
        ErrorEob,
        ErrorAdsError,
        ErrorAdsNameConversionFails,
        ErrorWrongArgument,
        ErrorWriteBufferFails,
        ErrorReadBufferFails,
        ErrorXDataCorrupted,
        ErrorNoEnvironment,
        ErrorUserBreak,
        ErrorUncomparable,
        ErrorPermissionDenied,
        ErrorWrongSyntax,
        ErrorDuplicate,
        ErrorInvalidPathOrFileName,
        ErrorInvalidVersion,
        ErrorFileIOFatalError,
        /// <summary>
        /// Explicit numbering starts here at 200 after the implicit run of 0 to 23, so a member
        /// added above this line takes 24 and does not collide with this band.
        /// </summary>
        ErrorAcadDBError = 200,
        ErrorIrdNotInitialized = 201,
        ErrorIrdError = 202,
        ErrorAseNotInitialized = 203,
        ErrorAseError = 204,
        ErrorAsiError = 205,
        ErrorAsiNotInitialized = 206,
        ErrorAsiConnectToEnvironmentFailed = 207,
        /// <summary>
        /// From here each band starts at a round number and counts up by one, e.g. 1000 to 1011,
        /// 1100 to 1103 and 1200 to 1234.
        /// </summary>
        ErrorClosed = 1000,
        ErrorWasErased = 1001,
        ErrorOpenForRead = 1002,
        ErrorOpenForWrite = 1003,
        ErrorWrongMode = 1004,
        ErrorClone = 1005,
        ErrorResponse = 1006,
        ErrorObjIsAbsent = 1007,
        ErrorAccess = 1008,
        ErrorMultipleUsage = 1009,
        ErrorUpgrade = 1010,
        ErrorNotClosed = 1011,
        ErrorGetIteratorFails = 1100,
        ErrorListIsEmpty = 1101,
        ErrorListEnd = 1102,
        ErrorListObjectIsAbsent = 1103,
        ErrorQueriedEntity = 1200,
        ErrorDwgNotActive = 1201,
        ErrorReadDwgFileFails = 1202,
        ErrorMultipleUsers = 1203,
        ErrorEntityLockingFails = 1204,
        ErrorUnlockedEntity = 1205,
        ErrorLockedEntity = 1206,
        ErrorAlreadyInSaveSet = 1207,
        ErrorAlreadyNotInSaveSet = 1208,
        ErrorMultipleReaders = 1209,
        ErrorOpenPreferencesDictionaryFails = 1210,
        ErrorSavePreferencesDictionaryFails = 1211,
        ErrorRestoreDSetFails = 1212,
        ErrorOpenDSetDictionaryFails = 1213,
        ErrorSaveDSetDictionaryFails = 1214,
        ErrorOpenQueryDictionaryFails = 1215,
        ErrorSaveQueryDictionaryFails = 1216,
        ErrorOpenRangeTableDictionaryFails = 1217,
        ErrorSaveRangeTableDictionaryFails = 1218,
        ErrorRestoreRTableDictionaryFails = 1219,
        ErrorOpenDocumentViewDictionaryFails = 1220,
        ErrorSaveDocumentViewDictionaryFails = 1221,
        ErrorOpenKeyViewDictionaryFails = 1222,
        ErrorSaveKeyViewDictionaryFails = 1223,
        ErrorSaveProjectionFails = 1224,
        ErrorCopyHardPointerFails = 1225,
        ErrorDwgToBeReloaded = 1226,
        ErrorDwgHasBeenModified = 1227,
        ErrorOnLockedLayer = 1228,
        ErrorDwgSaveFalse = 1229,
        ErrorDwgLocksLeft = 1230,
        ErrorLinkWillBeLost = 1231,
        ErrorDwgDiskFull = 1232,
        ErrorDwgHasQueriedObject = 1233,
        ErrorUnlockedFile = 1234,
        ErrorGetCallSupportPointFails = 1300,
        ErrorSetCallSupportPointFails = 1301,
        ErrorTextInsPointMissed = 1302,
        ErrorTextAlignPointMissed = 1303,
        ErrorTextHeightMissed = 1304,
        ErrorTextStringMissed = 1305,
        ErrorIndexUpdateFails = 1306,
        ErrorIgnorePreview = 1307,
        ErrorIgnorePaperSpace = 1308,
        ErrorEraseIrdObjectFails = 1309,
        ErrorRenameIrdObjectFails = 1310,
        ErrorAlterIrdObjectFails = 1311,
        ErrorIrdDuplicateTableName = 1312,
        ErrorIrdNotIdenticalFormat = 1313,
        ErrorBHatchUnit = 1314,
        ErrorRequery = 1315,
        ErrorCanNotAccessFont = 1316,
        ErrorCanNotAccessImageFile = 1317,
        ErrorUnableRedefineXrefBlock = 1318,
        ErrorRestoreDrawingSetFails = 1500,
        ErrorDuplicatedDrawing = 1501,
        ErrorNestedDrawing = 1502,
        ErrorActivateDrawingFails = 1503,
        ErrorDeactivateDrawingFails = 1504,
        ErrorLongDrawingDescription = 1505,
        ErrorEntityHasBeenLocked = 1506,
        ErrorPreviewNotSupported = 1507,
        ErrorAliasIsInUse = 1508,
        ErrorActivateDrawingCancelled = 1509,
        /// <summary>
        /// Shares 1509 with ErrorActivateDrawingCancelled, so the two compare equal, cannot both be
        /// case labels in one switch, and ToString on 1509 yields only one of the two names.
        /// </summary>
        ErrorAttachDrawingCancelled = 1509,
        ErrorInvalidFeatureType = 1800,
        ErrorNoListId = 1801,
        ErrorInvalidExpType = 1802,
        ErrorNoExpression = 1803,
        ErrorTextCreationFailed = 1804,
        ErrorHatchCreationFailed = 1805,
        ErrorInvalidColor = 1806,
        ErrorInvalidLayer = 1807,
        ErrorInvalidStyle = 1808,
        ErrorInvalidJustification = 1809,
        ErrorInvalidScale = 1810,
        ErrorNoRangeId = 1811,
        ErrorMapCoincidentPoint = 1900,
        ErrorMapWrongScale = 1901,
        ErrorMapTransform = 1902,
        ErrorMapWrongExtents = 1903,
        ErrorMapWrongPoints = 1904,
        ErrorMapWrongSelectionSet = 1905,
        ErrorMapWrongEntityName = 1906,
        ErrorMapOpenEntity = 1907,
        ErrorMapUpgradeEntity = 1908,
        ErrorMapMoveStretchPoints = 1909,
        ErrorMapEntityPoint = 1910,
        ErrorMapCmdEcho = 1911,
        ErrorMapCecolor = 1912,
        ErrorMapHatch = 1913,
        ErrorMapWrongIntersectForPoints = 1914,
        ErrorMapWrongHandle = 1915,
        ErrorMapNotPolyline = 1916,
        ErrorMapIterator = 1917,
        ErrorMapWriteXData = 1918,
        ErrorMapBuffer = 1919,
        ErrorMapStretchPoints = 1920,
        /// <summary>
        /// The Topology-prefixed band runs 2000 to 2076, then jumps to 2100, 2101 and 2150; the
        /// values in between have no name.
        /// </summary>
        ErrorTopologyInvalidName = 2000,
        ErrorTopologyExist = 2001,
        ErrorTopologyBuildNet = 2002,
        ErrorTopologyBuildPolygon = 2003,
        ErrorTopologyBuildNode = 2004,
        ErrorTopologyBuildArc = 2005,
        ErrorTopologyBuildCentroid = 2006,
        ErrorTopologyApiRegister = 2007,
        ErrorTopologyFunctionNotAvailable = 2008,
        ErrorTopologyWriteData = 2009,
        ErrorTopologyNotExist = 2010,
        ErrorTopologyOverlayType = 2011,
        ErrorTopologyMakeLayer = 2012,
        ErrorTopologyBlockNotExist = 2013,
        ErrorTopologyNotOpenForWrite = 2014,
        ErrorTopologyOpenIrdTable = 2015,
        ErrorTopologyWrongIrdAttribute = 2016,
        ErrorTopologyLoaded = 2017,
        ErrorTopologyIncompleteElement = 2018,
        ErrorTopologyInvalidColor = 2019,
        ErrorTopologyInvalidFlag = 2020,
        ErrorTopologyInvalidTolerance = 2021,
        ErrorTopologyInvalidCorridor = 2022,
        ErrorTopologyInvalidOffset = 2023,
        ErrorTopologyInvalidHeight = 2024,
        ErrorTopologyInvalidMarkerType = 2025,
        ErrorTopologyInvalidEntityType = 2026,
        ErrorTopologyInvalidErrorType = 2027,
        ErrorTopologyIntersection = 2028,
        ErrorTopologyOverlayItself = 2029,
        ErrorTopologySourceDwgAccess = 2030,
        ErrorTopologySourceDwgNotActive = 2031,
        ErrorTopologySourceDatabaseAccess = 2032,
        ErrorTopologySourceObjectId = 2033,
        ErrorTopologyNotLoaded = 2034,
        ErrorTopologyImplicitNode = 2035,
        ErrorTopologyMisplacedNode = 2036,
        ErrorTopologyUnreferencedNode = 2037,
        ErrorTopologyNotExistentNode = 2038,
        ErrorTopologyMismatchStartNode = 2039,
        ErrorTopologyMismatchEndNode = 2040,
        ErrorTopologyMisplacedCentroid = 2041,
        ErrorTopologyMismatchLeftPoly = 2042,
        ErrorTopologyMismatchRightPoly = 2043,
        ErrorTopologyNotExistentCentroid = 2044,
        ErrorTopologyMultiplyCentroid = 2045,
        ErrorTopologyWrongPoly = 2046,
        ErrorTopologyMismatchPolyArea = 2047,
        ErrorTopologyMismatchPolyPerimeter = 2048,
        ErrorTopologyOpenSourceDwgTopology = 2049,
        ErrorTopologyOpenTempTopology = 2050,
        ErrorTopologyIdNotExist = 2051,
        ErrorTopologyEmpty = 2052,
        ErrorTopologyWasModified = 2053,
        ErrorTopologyMultiple = 2054,
        ErrorTopologyCalculateOffset = 2055,
        ErrorTopologyZeroOffset = 2056,
        ErrorTopologyDifferentOffset = 2057,
        ErrorTopologyInvalidSelectionSet = 2058,
        ErrorTopologyCleanNotInit = 2059,
        ErrorTopologyCleanNoGroup = 2060,
        ErrorTopologyCleanInvalidIndex = 2061,
        ErrorTopologyCleanNoError = 2062,
        ErrorTopologyTraceLinkNotExist = 2063,
        ErrorTopologyTraceNodeNotExist = 2064,
        ErrorTopologyTraceNoPath = 2065,
        ErrorTopologyTraceInvalidIndex = 2066,
        ErrorTopologyInvalidExpression = 2067,
        ErrorTopologyLockedTable = 2068,
        ErrorTopologyCreateTable = 2069,
        ErrorTopologyCreateTableColumn = 2070,
        ErrorTopologyTraceNodesEqual = 2071,
        ErrorTopologyTracePathNotExist = 2072,
        ErrorTopologyTraceFloodNotExist = 2073,
        ErrorTopologyRenameDisabled = 2074,
        ErrorTopologyDeleteDisabled = 2075,
        ErrorTopologyInvalidExtents = 2076,
        ErrorTopologyApiErrorWrongInput = 2100,
        ErrorTopologyApiWrongId = 2101,
        ErrorTopologyShortestPathRouteError = 2150,
        ErrorUnexpectedBuffChar = 2200,
        ErrorInvalidIndex = 2201,
        ErrorInvalidQueryLine = 2202,
        ErrorInvalidName = 2203,
        ErrorEntryAlreadyExists = 2204,
        ErrorEntryInOtherCategory = 2205,
        ErrorEntryAndFileAlreadyExist = 2206,
        ErrorAsiConnectFailed = 2207,
        ErrorAsiStatementPrepareFailed = 2208,
        ErrorAsiCursorAllocationFailed = 2209,
        ErrorAsiCursorOpenFailed = 2210,
        ErrorInvalidDOName = 2211,
        ErrorLinkPathInitFailed = 2212,
        /// <summary>
        /// 2213 is skipped, so the band from 2200 to 2223 has one unnamed value.
        /// </summary>
        ErrorQueryDefinitionNotInTransactionManager = 2214,
        ErrorQueryDefinitionExists = 2215,
        ErrorInvalidOperator = 2216,
        ErrorInvalidPatternOperator = 2217,
        ErrorInvalidField = 2218,
        ErrorInvalidNotBranch = 2219,
        ErrorInvalidBranch = 2220,
        ErrorUndefinedValue = 2221,
        ErrorInvalidLocationType = 2222,
        ErrorCantLoadExternQuery = 2223,
        ErrorIntersectFailed = 2300,
        ErrorNoTemplate = 2301,
        ErrorAsiStoreValueFailed = 2302,
        ErrorAsiGetValueFailed = 2303,
        ErrorLicenseFatal = 2400,
        ErrorFileNotFound = 2401,
        ErrorPathNotFound = 2402,
        ErrorBadFormat = 2403,
        ErrorConvertError = 2404,
        ErrorIrdMismatch = 2450,
        ErrorIrdInvalidName = 2451,
        ErrorIrdTableExists = 2452,
        ErrorInvalidTableName = 2453,
        ErrorInvalidAttributeName = 2454,
        ErrorTopologyName = 2455,
        ErrorQueriedAndNotNew = 2456,
        ErrorNotAdministrator = 2457,
        ErrorTagNotFound = 2500,
        ErrorTagValueAbsent = 2501,
        ErrorIllegalFormat = 2502,
        ErrorColMoreThanOne = 2503,
        ErrorInitEnvironment = 2600,
        ErrorCantFindAdeExePath = 2601,
        ErrorIniWrite = 2602,
        ErrorInvalidUserName = 2603,
        ErrorLoadUserList = 2604,
        ErrorSaveUserList = 2605,
        ErrorInvalidPassword = 2606,
        ErrorRXAseLoad = 2700,
        ErrorRXAseInit = 2701,
        ErrorRXIrdLoad = 2702,
        ErrorRXIrdInit = 2703,
        ErrorNoProjectCatFound = 2800,
        ErrorNoDatumFound = 2801,
        ErrorNoEllipsoidFound = 2802,
        ErrorNoCoordinateFound = 2803,
        ErrorFailOpenDatumFile = 2804,
        ErrorFailOpenEllipseFile = 2805,
        ErrorNoneCoordinate = 2806,
        ErrorNoExpressionFound = 2900,
        ErrorGetPropertyFail = 2901,
        ErrorExpressionEvaluateFail = 2902,
        ErrorExpressionMissingQuote = 2903,
        ErrorExpressionMissingParenthesis = 2904,
        ErrorExpressionExceedThreeOperator = 2905,
        ErrorRangeTabNameExist = 2906,
        ErrorLinkPathNameInvalid = 2907,
        ErrorLinkPathNameNotFound = 2908,
        ErrorRangeInvalidElse = 2909,
        /// <summary>
        /// These expression and lookup failures are negative, from -15 up to -1 in declaration
        /// order. They sort below OK and are missed by any test that treats only positive codes as
        /// errors.
        /// </summary>
        ErrorXedValueFail = -15,
        ErrorRangeTabEvaluateFail = -14,
        ErrorNoRangeTabFound = -13,
        ErrorNoRangeTabLibFound = -12,
        ErrorLispValueFail = -11,
        ErrorGetAttributeFail = -10,
        ErrorGetSqlFail = -9,
        ErrorGetEedFail = -8,
        ErrorInvalidProperty = -7,
        ErrorExpressionInvalidOperand = -6,
        ErrorExpressionAds = -5,
        ErrorExpressionNoMemoryForOperand = -4,
        ErrorExpressionMathOverFlow = -3,
        ErrorExpressionInvalidOperator = -2,
        ErrorExpressionSyntaxError = -1,
        /// <summary>
        /// Positive numbering resumes at 3000. Later bands at 3100, 3200 and 4000 likewise count up
        /// by one from their start.
        /// </summary>
        ErrorInvalidIndexVersion = 3000,
        ErrorIndexOutOfDate = 3001,
        ErrorTypeAllObjects = 3002,
        ErrorTypeNoOneObject = 3003,
        ErrorWrongSymbolName = 3100,
        ErrorWrongSymbol = 3101,
        ErrorWrongStringLength = 3102,
        ErrorDirDoesNotExist = 3103,
        ErrorDirReadOnly = 3104,
        ErrorAccessDenied = 3105,
        ErrorFileDoesNotExist = 3106,
        ErrorFileAlreadyExists = 3107,
        ErrorFileOpenFailed = 3108,
        ErrorFileReadOnly = 3109,
        ErrorInvalidString = 3110,
        ErrorOutOfRange = 3111,
        ErrorWrongColor = 3112,
        ErrorIncorrectParameters = 3113,
        ErrorFileOpenLimit = 3114,
        ErrorShareViolation = 3115,
        ErrorNetAccessDenied = 3116,
        ErrorPathDoesNotExist = 3117,
        ErrorDwkFileDoesNotExist = 3200,
        ErrorOpenDwkFileFailed = 3201,
        ErrorFileLockedByAcad = 3202,
        ErrorOldMapLockFile = 3203,
        ErrorFileIsNotDwk = 3204,
        ErrorSpecifiedUserDoesNotExist = 3205,
        ErrorCreateDwkFileFailed = 3206,
        ErrorFileIsLockedForRead = 3207,
        ErrorFileIsLockedForWrite = 3208,
        ErrorInvalidLockStateSpecified = 3209,
        ErrorNotOwnerOfWlh = 3210,
        ErrorUserIsNotWriter = 3211,
        ErrorUserIsNotReader = 3212,
        ErrorUserHasReadLock = 3213,
        ErrorLockFileIsFull = 3214,
        ErrorDwgFileDoesNotExist = 3215,
        ErrorNotAnAdeLockFile = 3216,
        ErrorFileMayHaveBeenModified = 3217,
        ErrorFileHasLocks = 3218,
        ErrorUnicodeInsufficientBufferToConvert = 4000,
        ErrorUnicodeInvalidFlagsToConvert = 4001,
        ErrorUnicodeInvalidParameterToConvert = 4002,
        ErrorUnicodeNoTranslation = 4003,
        ErrorUnicodeCodePageNotAvailable = 4004,
        ErrorNoMultiByteAllowed = 4005,
    }

    /// <summary>
    /// AdeNoMessage is 0 and so is the default. Most sources then have a warning member followed by
    /// an error member, e.g. AseWarning at 3 then AseError at 4, and DiagnosticMessage is last at
    /// 16.
    /// </summary>
    [WrapperAttribute("AcMap::EErrorType")]
    public enum ErrorType
    {
        AdeNoMessage,
        AdeWarning,
        AdeError,
        AseWarning,
        AseError,
        AcadWarning,
        AcadError,
        AsiWarning,
        AsiError,
        IrdWarning,
        IrdError,
        WildCardWarning,
        WildCardError,
        MapError,
        MentorError,
        ApplicationError,
        DiagnosticMessage,
    }

    /// <summary>
    /// Starts at 1, so 0 is not a valid join: OperatorAnd is 1 and OperatorOr is 2.
    /// </summary>
    [WrapperAttribute("AcMap::EJoinOperator")]
    public enum JoinOperator
    {
        OperatorAnd = 1,
        OperatorOr = 2,
    }

    /// <summary>
    /// LocationInside is 0 and so is the default; LocationCrossing is 1.
    /// </summary>
    [WrapperAttribute("AcMap::ELocationType")]
    public enum LocationType
    {
        LocationInside,
        LocationCrossing,
    }

    /// <summary>
    /// AdeClosed is 0, so an unset OpenMode reads as closed; OpenForWrite is 1 and OpenForRead is
    /// 2.
    /// </summary>
    [WrapperAttribute("AcMap::EOpenMode")]
    public enum OpenMode
    {
        AdeClosed,
        OpenForWrite,
        OpenForRead,
    }

    /// <summary>
    /// Positional from WorkSpace at 0 to CoordinateSystem at 7.
    /// </summary>
    [WrapperAttribute("AcMap::EPrefType")]
    public enum PreferenceType
    {
        WorkSpace,
        WorkSession,
        Query,
        SaveBack,
        ExtDatabase,
        CoordinateTransformationType,
        System,
        CoordinateSystem,
    }

    /// <summary>
    /// Positional from Area at 0 to Plotstyle at 14; Feature, Lineweight and Plotstyle take 12, 13
    /// and 14.
    /// </summary>
    [WrapperAttribute("AcMap::EPropertyType")]
    public enum PropertyType
    {
        Area,
        BlockName,
        Color,
        Elevation,
        EntityType,
        Group,
        Layer,
        Length,
        LineType,
        TextStyle,
        TextValue,
        Thickness,
        Feature,
        Lineweight,
        Plotstyle,
    }

    /// <summary>
    /// Each suppress option is its own bit, so options combine with OR: SuppressPreview |
    /// SuppressReport is 6. SuppressNothing, at 0, is the value when no bit is set.
    /// </summary>
    [Flags]
    [WrapperAttribute("AcMap::EQueryDialogOptions")]
    public enum QueryDialogOptions
    {
        QueryDialogSuppressNothing = 0,
        QueryDialogSuppressExecute = 1,
        QueryDialogSuppressPreview = 2,
        QueryDialogSuppressReport = 4,
        QueryDialogSuppressAlteration = 8,
        QueryDialogSuppressDrawings = 16,
        QueryDialogSuppressMore = 32,
    }

    /// <summary>
    /// QueryDraw is 0 and so is the default, then QueryPreview is 1 and QueryReport is 2.
    /// </summary>
    [WrapperAttribute("AcMap::EQueryType")]
    public enum QueryType
    {
        QueryDraw,
        QueryPreview,
        QueryReport,
    }

    /// <summary>
    /// Uses the same 1 to 6 comparison values as ConditionOperator, plus RangeOtherwise at 7; 0 has
    /// no member.
    /// </summary>
    [WrapperAttribute("AcMap::ERangeOperator")]
    public enum RangeOperator
    {
        RangeEqual = 1,
        RangeGreat = 2,
        RangeGreatOrEqual = 3,
        RangeLess = 4,
        RangeLessOrEqual = 5,
        RangeNotEqual = 6,
        RangeOtherwise = 7,
    }

    /// <summary>
    /// Bits 1, 2, 4 and 8 with no zero member, so an empty option set is the unnamed value 0, and
    /// all four options together make 15.
    /// </summary>
    [Flags]
    [WrapperAttribute("AcMap::ESaveQueryOptions")]
    public enum SaveQueryOptions
    {
        SaveDrawingSet = 1,
        SaveLocationCoordinates = 2,
        SavePropertyAlteration = 4,
        AutoExecute = 8,
    }

    /// <summary>
    /// Bits 1, 2 and 4 with no zero member; asking for every kind is QueriedExisted | QueriedErased
    /// | NewlyCreated, which is 7.
    /// </summary>
    [Flags]
    [WrapperAttribute("AcMap::SaveSetObjectTypes")]
    public enum SaveSetObjectTypes
    {
        QueriedExisted = 1,
        QueriedErased = 2,
        NewlyCreated = 4,
    }

    /// <summary>
    /// Positional from BlockTable at 0 to ObjectClassName at 13; LinkTemplate and ObjectDataTable
    /// take 6 and 7.
    /// </summary>
    [WrapperAttribute("AcMap::ETableType")]
    public enum TableType
    {
        BlockTable,
        LayerTable,
        LinetypeTable,
        StyleTable,
        RegappTable,
        GroupTable,
        LinkTemplate,
        ObjectDataTable,
        MLinestyleTable,
        FeatureTable,
        LineweightTable,
        PlotstyleTable,
        ObjectType,
        ObjectClassName,
    }
}
