// Stand-in for the native GIS engine: queries.
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapAllBoundary { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapBufferFenceBoundary { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapBufferPolylineBoundary { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapCircleBoundary { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapClosedPolylineBoundary { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDataCondition { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapFenceBoundary { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapLocationBoundary { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapLocationCondition { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapNative
{
	internal static void AcMapLocationCondition_SetBoundary(AcMapLocationCondition* a0, AcMapLocationBoundary* a1) => E.Set(a0, "Boundary", (IntPtr)a1);
	internal static int AcMapLocationCondition_SetLocationType(AcMapLocationCondition* a0, AcMap.ELocationType a1) => E.Set(a0, "LocationType", a1);
	internal static int AcMapQueryBranch_AppendOperand(AcMapQueryBranch* a0, AcMapQueryUnit* a1) => default;
	internal static int AcMapQueryBranch_GetOperandCount(AcMapQueryBranch* a0) => E.Get<int>(a0, "OperandCount");
	internal static int AcMapQueryBranch_Group(AcMapQueryBranch* a0, int a1, int a2) => default;
	internal static int AcMapQueryBranch_InsertOperand(AcMapQueryBranch* a0, int a1, AcMapQueryUnit* a2) => default;
	internal static int AcMapQueryBranch_RemoveOperand(AcMapQueryBranch* a0, int a1) => default;
	internal static int AcMapQueryBranch_SubstituteOperand(AcMapQueryBranch* a0, int a1, AcMapQueryUnit* a2) => default;
	internal static int AcMapQueryBranch_Ungroup(AcMapQueryBranch* a0, int a1) => default;
	internal static void CollLongSet_Remove(NativeLongList* a0, int a1) { }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapPointBoundary { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapPolygonBoundary { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapPolylineBoundary { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapPolylineVertex { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapPropertyCondition { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapQuery { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapQueryAttribute { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapQueryBranch { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapQueryCategory { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapQueryCondition { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapReportTemplate { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapSQLCondition { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapTemplateLine { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapWindowBoundary { }
namespace AcMap
{
	internal enum ELocationType {  }
}
