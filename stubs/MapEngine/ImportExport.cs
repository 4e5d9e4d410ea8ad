// Stand-in for the native GIS engine: import and export.
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapIEColumn { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapIEColumnIterator { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapIEExportClassMapping { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapIEExporter { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapIEExpressionTargetIterator { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapIEFormat { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapIEFormatIterator { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapIEImporter { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapIEInputLayer { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapIEInputLayerIterator { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapIENameValueIterator { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CExporterReactorImpl { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CImporterReactorImpl { }
internal unsafe partial class Module1
{
	/// <summary>An import or export run reports how many records it handed on: the records queued on the importer or exporter.</summary>
	internal static int ImporterImport(AcMapIEImporter* p, bool useTransaction, out uint count) { count = (uint)Items(p).Count; return 1; }
	internal static int ExporterExport(AcMapIEExporter* p, bool selectedOnly, out int count) { count = Items(p).Count; return 1; }
}
