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
	internal static char* hig(AcMapFdoCreateSdf* a0) => default;
	internal static char* hih(AcMapFdoCreateSdf* a0) => default;
	internal static void hii(AcMapFdoCreateSdf* a0, double a1) { }
	internal static double hij(AcMapFdoCreateSdf* a0) => default;
	internal static void hik(AcMapFdoCreateSdf* a0, double a1) { }
	internal static double hil(AcMapFdoCreateSdf* a0) => default;
	internal static char* hin(AcMapFdoCreateSdf* a0) => default;
	internal static char* hip(AcMapFdoCreateSdf* a0) => default;
	internal static char* hir(AcMapFdoCreateSdf* a0) => default;
	internal static char* hit(AcMapFdoCreateSdf* a0) => default;
	internal static AcMapFdoCreateSdf* hiw(AcMapFdoCreateSdf* a0) => default;
	internal static AcMapFdoCreateSdf* hiw(AcMapFdoCreateSdf* a0, AcDbDatabase* a1) => default;
	internal static AcMapFdoCreateSdf* hiw(AcMapFdoCreateSdf* a0, AcMapFdoCreateSdf* a1) => default;
}
