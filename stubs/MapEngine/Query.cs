// Stand-in for the native GIS engine: queries.
using System;
using System.IO;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

/// <summary>
/// Engine query objects are 8-byte handles whose state lives in EngineStore. AcMapNative edits a
/// query branch's operand list, held by Module1.Items. It refuses a null operand, and any operand
/// that is the branch or holds it, so a branch never contains itself. Module1 loads query text from
/// a file or from the project's current query, and deep-copies an object together with its items.
/// </summary>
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
	internal static void AcMapLocationCondition_SetBoundary(AcMapLocationCondition* a0, AcMapLocationBoundary* a1) => EngineStore.Set(a0, "Boundary", (IntPtr)a1);
	internal static int AcMapLocationCondition_SetLocationType(AcMapLocationCondition* a0, AcMap.ELocationType a1) => EngineStore.Set(a0, "LocationType", a1);
	internal static int AcMapQueryBranch_AppendOperand(AcMapQueryBranch* a0, AcMapQueryUnit* a1) => Insert(a0, Module1.Items(a0).Count, a1);
	internal static int AcMapQueryBranch_GetOperandCount(AcMapQueryBranch* a0) => Module1.Items(a0).Count;
	internal static int AcMapQueryBranch_Group(AcMapQueryBranch* a0, int a1, int a2)
	{
		var l = Module1.Items(a0);
		if (a1 < 0 || a2 < 1 || a1 + a2 > l.Count) return BadArgument;
		var g = EngineStore.New<AcMapQueryBranch>();
		Module1.Items(g).AddRange(l.GetRange(a1, a2));
		l.RemoveRange(a1, a2);
		l.Insert(a1, (IntPtr)g);
		return 0;
	}
	internal static int AcMapQueryBranch_InsertOperand(AcMapQueryBranch* a0, int a1, AcMapQueryUnit* a2) => Insert(a0, a1, a2);
	internal static int AcMapQueryBranch_RemoveOperand(AcMapQueryBranch* a0, int a1)
	{
		var l = Module1.Items(a0);
		if (a1 < 0 || a1 >= l.Count) return BadArgument;
		l.RemoveAt(a1);
		return 0;
	}
	internal static int AcMapQueryBranch_SubstituteOperand(AcMapQueryBranch* a0, int a1, AcMapQueryUnit* a2)
	{
		var l = Module1.Items(a0);
		if (a1 < 0 || a1 >= l.Count || Holds(a2, a0)) return BadArgument;
		l[a1] = (IntPtr)a2;
		return 0;
	}
	/// <summary>Puts the operands of the sub-branch at the position in its place; an operand that is no branch is the wrong type.</summary>
	internal static int AcMapQueryBranch_Ungroup(AcMapQueryBranch* a0, int a1)
	{
		var l = Module1.Items(a0);
		if (a1 < 0 || a1 >= l.Count) return BadArgument;
		var g = (IntPtr)l[a1];
		if (RXObject.NativeClass[g] != nameof(AcMapQueryBranch)) return 6;
		l.RemoveAt(a1);
		l.InsertRange(a1, Module1.Items((void*)g));
		return 0;
	}
	/// <summary>The engine's ErrorWrongArgument.</summary>
	const int BadArgument = 11;
	static int Insert(void* b, int i, void* u)
	{
		var l = Module1.Items(b);
		if (i < 0 || i > l.Count || Holds(u, b)) return BadArgument;
		l.Insert(i, (IntPtr)u);
		return 0;
	}
	/// <summary>True when the unit is the branch or holds it among its operands at any depth (or is none).</summary>
	static bool Holds(void* u, void* b) => u == null || u == b || Module1.Items(u).Exists(o => o is IntPtr p && Holds((void*)p, b));
	internal static void CollLongSet_Remove(NativeLongList* a0, int a1) => Module1.Items(a0).RemoveAt(a1);
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapPointBoundary { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapPolygonBoundary { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapPolylineBoundary { }
[StructLayout(LayoutKind.Sequential)] internal unsafe struct AcMapPolylineVertex { public AcGePoint3d pt; public double bulge; }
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
internal unsafe partial class Module1
{
	/// <summary>A query of the project; the current one reads and writes the project's current query.</summary>
	internal static AcMapQuery* NewQuery(AcMapProject* p, bool current) { var q = EngineStore.New<AcMapQuery>(); if (current) EngineStore.Set(q, "Project", (IntPtr)p); return q; }
	/// <summary>Loads the query file; a path that is no file is the engine's ErrorInvalidPathOrFileName.</summary>
	internal static int QueryLoad(AcMapQuery* q, string path)
	{
		if (!File.Exists(path)) return 21;
		KeepQuery(q, Path.GetFullPath(path), File.ReadAllText(path));
		return 0;
	}
	internal static void QueryLoadFromCurrent(AcMapQuery* q) { var p = EngineStore.Ptr(q, "Project"); if (p != null) KeepQuery(q, EngineStore.Get<string>(p, "QuerySource"), EngineStore.Get<string>(p, "QueryDefinition")); }
	static void KeepQuery(void* q, string source, string definition)
	{
		EngineStore.Set(q, "Source", source);
		EngineStore.Set(q, "Definition", definition);
		var p = EngineStore.Ptr(q, "Project");
		if (p != null) { EngineStore.Set(p, "QuerySource", source); EngineStore.Set(p, "QueryDefinition", definition); }
	}
	/// <summary>A copy of an object and, at any depth, of the objects it holds as items.</summary>
	internal static void* DeepCopy(void* p)
	{
		void* q = EngineStore.Clone(p);
		var l = Items(q);
		for (int i = 0; i < l.Count; i++) if (l[i] is IntPtr x && RXObject.NativeClass.ContainsKey(x)) l[i] = (IntPtr)DeepCopy((void*)x);
		return q;
	}
}
namespace AcMap
{
	/// <summary>
	/// This enum has no members here, unlike the engine's location type enum, which names its kinds
	/// of location.
	/// </summary>
	internal enum ELocationType {  }
}
