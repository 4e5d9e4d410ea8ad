// Stand-in for the wrapper's native reactor objects: one block per subscribed owner, holding the owner and the mask of events asked for.
using System;

internal unsafe partial class Module1
{
	internal static void ReactorAddRef<T>(ref T* reactor, object owner, long flag) where T : unmanaged
	{
		if (reactor == null) { reactor = EngineStore.New<T>(); EngineStore.Set(reactor, "owner", owner); }
		EngineStore.Set(reactor, "mask", EngineStore.Get<long>(reactor, "mask") | flag);
	}
	internal static void ReactorRelease<T>(ref T* reactor, long flag) where T : unmanaged
	{
		if (reactor == null) return;
		long m = EngineStore.Get<long>(reactor, "mask") & ~flag;
		EngineStore.Set(reactor, "mask", m);
		if (m == 0) ReactorFree(ref reactor);
	}
	internal static void ReactorFree<T>(ref T* reactor) where T : unmanaged { EngineStore.Free(reactor); reactor = null; }
}
