// Stand-in for the native GIS engine: property extraction.
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapGeometryPE { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapQueryPE { }
