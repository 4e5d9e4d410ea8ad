// Stand-in for the native GIS engine: plot sets (map_plt*) and the ADS result-buffer calls they use; state kept on the active drawing's project.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Runtime.InteropServices;

internal static unsafe partial class NativeMethods
{
	const int RTNORM = 5100, RTERROR = -5001, RTREAL = 5001, RTSTR = 5005, RTNIL = 5019, RTT = 5021;
	static readonly string[] s_keys = { "Plot Layer", "PageSize", "Plot Output", "Plot Title", "Plot Device name", "Plot Style", "Show SBT", "Block Name", "Plot Rotation", "Plot RWD" };
	static readonly string[] s_defaults = { "Off", "11.38, 8.05, 0.46, 0.22", "Paper", "", "", "", "Off", "", "0", "" };
	static void* P => DisplayEngine.Active();
	static Dictionary<string, string> Table => EngineStore.Get<Dictionary<string, string>>(P, "plt:table");
	static int Step(Func<bool> ok) => Table != null && ok() ? RTNORM : RTERROR;
	static int Copy(string from, string to) => Step(() => EngineStore.Get<Dictionary<string, string>>(P, from) is var d && d != null && EngineStore.Set(P, to, new Dictionary<string, string>(d)) == 0);
	internal static int map_pltInit()
	{
		var t = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
		for (int i = 0; i < s_keys.Length; i++) t[s_keys[i]] = s_defaults[i];
		EngineStore.Set(P, "plt:table", t);
		return RTNORM;
	}
	internal static int map_pltCleanup() => Step(() => EngineStore.Remove(P, "plt:table") == 0 && EngineStore.Remove(P, "plt:plotting") == 0);
	internal static int map_pltDefRead() => Copy("plt:saved", "plt:table");
	internal static int map_pltDefSave() => Copy("plt:table", "plt:saved");
	internal static int map_pltCurrSave() => Copy("plt:table", "plt:current");
	/// <summary>
	/// This stub plots nothing. It only marks a plot as under way, and only when the drawing has at
	/// least one block definition, where the engine's map_pltPlot runs the plot itself.
	/// </summary>
	internal static int map_pltPlot() => Step(() => Blocks().Count > 0 && EngineStore.Set(P, "plt:plotting", true) == 0);
	internal static int map_pltRestore() => Step(() => EngineStore.Get<bool>(P, "plt:plotting") && EngineStore.Remove(P, "plt:plotting") == 0);
	internal static int map_pltCurrSet(char* a0, resbuf* a1) => Step(() =>
	{
		string k = new string(a0);
		if (a1 == null || !Table.ContainsKey(k)) return false;
		Table[k] = a1->restype == RTT ? "On" : a1->restype == RTNIL ? "Off" : a1->restype == RTREAL ? (*(double*)&a1->rstring).ToString(CultureInfo.InvariantCulture) : new string(a1->rstring);
		return true;
	});
	/// <summary>The block definitions of the drawing.</summary>
	static List<string> Blocks()
	{
		var l = new List<string>();
		foreach (Autodesk.AutoCAD.Interop.Common.AcadBlock b in ((Autodesk.AutoCAD.Interop.AcadDocument)EngineStore.Get<Autodesk.AutoCAD.ApplicationServices.Document>(P, "Document").AcadDocument).Blocks) l.Add(b.Name);
		return l;
	}
	internal static resbuf* map_pltBlkList()
	{
		resbuf* head = null, last = null;
		foreach (var n in Blocks())
		{
			var r = New(RTSTR); r->rstring = (char*)Marshal.StringToHGlobalUni(n);
			if (last == null) head = r; else last->rbnext = r;
			last = r;
		}
		return head;
	}
	static resbuf* New(int type) { var r = (resbuf*)Marshal.AllocHGlobal(sizeof(resbuf)); *r = default; r->restype = (short)type; return r; }
	internal static resbuf* acutBuildList(int a0, double a1, int a2) { var r = New(a0); *(double*)&r->rstring = a1; return r; }
	internal static resbuf* acutBuildList(int a0, int a1) => New(a0);
	internal static void acutRelRb(resbuf* a0)
	{
		while (a0 != null) { var n = a0->rbnext; if (a0->restype == RTSTR) Marshal.FreeHGlobal((IntPtr)a0->rstring); Marshal.FreeHGlobal((IntPtr)a0); a0 = n; }
	}
}
