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
	/// <summary>Adds a column at the position (the end when out of range); a name the definition already has is a duplicate.</summary>
	internal static int ODAddColumn(AcMapODTableDefinition* d, AcMapODColumnDefinition* c, int position)
	{
		var l = Items(d);
		string name = EngineStore.Get<string>(c, "Name");
		if (l.Exists(o => string.Equals(EngineStore.Get<string>((void*)(IntPtr)o, "Name"), name, StringComparison.OrdinalIgnoreCase))) return 20;
		l.Insert(position < 0 || position > l.Count ? l.Count : position, (IntPtr)c);
		return 0;
	}
	internal static void RecordInit(AcMapODTableRecord* a0) => EngineStore.State(a0).Clear();
	/// <summary>
	/// This stub always gives 0, even after values are set, where the engine returns how many
	/// values the record holds.
	/// </summary>
	internal static int RecordGetCount(AcMapODTableRecord* a0) => default;
	internal static AcMapProject* RecordGetProject(AcMapODTableRecord* a0) => (AcMapProject*)EngineStore.Ptr(a0, "Project");
	internal static void RecordSetProject(AcMapODTableRecord* a0, AcMapProject* a1) => EngineStore.Set(a0, "Project", (IntPtr)a1);
}
