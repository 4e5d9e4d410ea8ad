// Stand-in for the native GIS engine: object data.
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapODColumnDefinition { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapODContainer { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapODRecordIterator { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapODTable { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapODTableDefinition { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapODTableRecord { }
internal unsafe partial class Module1
{
	internal static void nch(AcMapODTableRecord* a0) { }
	internal static int nci(AcMapODTableRecord* a0) => default;
	internal static AcMapProject* ncj(AcMapODTableRecord* a0) => default;
	internal static void nck(AcMapODTableRecord* a0, AcMapProject* a1) { }
}
