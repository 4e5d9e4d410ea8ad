// Stand-in for the native GIS engine: the FDO enabler.
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcDbObjectId { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapFdoCreateSdf { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapObjectIdEx { }
internal unsafe partial class Module1
{
	internal static int AcMapObjectIdEx__get_SubEntityId(AcMapObjectIdEx* a0) => default;
	internal static char* FdoCreateSdfGetMapCoordinateSystemDescription(AcMapFdoCreateSdf* a0) => default;
	internal static char* FdoCreateSdfGetMapCoordinateSystem(AcMapFdoCreateSdf* a0) => default;
	/// <summary>
	/// The tolerance setters keep nothing and the getters return 0, so a tolerance set here never
	/// reads back as it would in the engine.
	/// </summary>
	internal static void FdoCreateSdfSetZTolerance(AcMapFdoCreateSdf* a0, double a1) { }
	internal static double FdoCreateSdfGetZTolerance(AcMapFdoCreateSdf* a0) => default;
	internal static void FdoCreateSdfSetXYTolerance(AcMapFdoCreateSdf* a0, double a1) { }
	internal static double FdoCreateSdfGetXYTolerance(AcMapFdoCreateSdf* a0) => default;
	internal static char* FdoCreateSdfGetCoordinateSystemWkt(AcMapFdoCreateSdf* a0) => default;
	internal static char* FdoCreateSdfGetSpatialContextDescription(AcMapFdoCreateSdf* a0) => default;
	internal static char* FdoCreateSdfGetSpatialContextName(AcMapFdoCreateSdf* a0) => default;
	internal static char* FdoCreateSdfGetFileName(AcMapFdoCreateSdf* a0) => default;
	internal static AcMapFdoCreateSdf* FdoCreateSdfConstruct(AcMapFdoCreateSdf* a0) => default;
	internal static AcMapFdoCreateSdf* FdoCreateSdfConstruct(AcMapFdoCreateSdf* a0, AcDbDatabase* a1) => default;
	internal static AcMapFdoCreateSdf* FdoCreateSdfConstruct(AcMapFdoCreateSdf* a0, AcMapFdoCreateSdf* a1) => default;
}
