// Stand-in for the native GIS engine's object store: each object it hands out is a zeroed block, its state kept by address.
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

internal static unsafe class EngineStore
{
	static readonly Dictionary<IntPtr, Dictionary<string, object>> s_state = new Dictionary<IntPtr, Dictionary<string, object>>();
	internal static T* New<T>() where T : unmanaged => (T*)New(sizeof(T), typeof(T).Name);
	internal static void* New(int size, string nativeClass)
	{
		IntPtr p = Marshal.AllocHGlobal(size);
		for (int i = 0; i < size; i++) ((byte*)p)[i] = 0;
		s_state[p] = new Dictionary<string, object>();
		RXObject.NativeClass[p] = nativeClass;
		s_size[p] = size;
		return (void*)p;
	}
	static readonly Dictionary<IntPtr, int> s_size = new Dictionary<IntPtr, int>();
	/// <summary>A copy of a block: same class and bytes, its own copy of the state.</summary>
	internal static void* Clone(void* p)
	{
		void* q = New(s_size[(IntPtr)p], RXObject.NativeClass[(IntPtr)p]);
		Buffer.MemoryCopy(p, q, s_size[(IntPtr)p], s_size[(IntPtr)p]);
		foreach (var k in State(p)) if (k.Key[0] != '\0') State(q)[k.Key] = k.Value is List<object> l ? new List<object>(l) : k.Value;
		return q;
	}
	/// <summary>Drops a block's state; frees the block when the engine handed it out. False for memory it did not allocate.</summary>
	internal static bool Free(void* p)
	{
		if (p == null) return false;
		if (s_state.TryGetValue((IntPtr)p, out var d)) foreach (var k in d) if (k.Key[0] == '\0') Marshal.FreeHGlobal((IntPtr)k.Value);
		s_state.Remove((IntPtr)p);
		s_size.Remove((IntPtr)p);
		if (!RXObject.NativeClass.Remove((IntPtr)p)) return false;
		Marshal.FreeHGlobal((IntPtr)p);
		return true;
	}
	internal static bool Has(void* p, string key) => State(p).ContainsKey(key);
	internal static int Remove(void* p, string key) { State(p).Remove(key); return 0; }
	internal static Dictionary<string, object> State(void* p)
	{
		if (!s_state.TryGetValue((IntPtr)p, out var d)) s_state[(IntPtr)p] = d = new Dictionary<string, object>();
		return d;
	}
	internal static T Get<T>(void* p, string key) => State(p).TryGetValue(key, out var v) && v is T t ? t : default;
	internal static int Set(void* p, string key, object value) { State(p)[key] = value; return 0; }
	internal static void* Ptr(void* p, string key) => (void*)Get<IntPtr>(p, key);
	/// <summary>A stored string handed out as a native wide string the block owns (freed when asked again or on Free).</summary>
	internal static char* Str(void* p, string key)
	{
		var d = State(p);
		if (d.TryGetValue("\0" + key, out var old)) Marshal.FreeHGlobal((IntPtr)old);
		if (!(d.TryGetValue(key, out var v) && v is string s)) { d.Remove("\0" + key); return null; }
		IntPtr b = Marshal.StringToHGlobalUni(s);
		d["\0" + key] = b;
		return (char*)b;
	}
}

[StructLayout(LayoutKind.Sequential)] internal struct AcGePoint3d { public double x, y, z; }
/// <summary>The ADS result buffer: a linked list of typed values (strings kept as native wide strings).</summary>
[StructLayout(LayoutKind.Sequential, Size = 32)] internal unsafe struct resbuf { public resbuf* rbnext; public short restype; public char* rstring; }
