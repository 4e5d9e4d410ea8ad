// Stand-in for the native engine's object creation, copy, deletion and plain properties, as the wrapper's own helpers reach them.
using System;

internal unsafe partial class Module1
{
	internal static T* NewObject<T>() where T : unmanaged => EngineStore.New<T>();
	internal static void* CopyObject(void* p) => EngineStore.Clone(p);
	internal static void FreeObject(void* p) => EngineStore.Free(p);
	internal static T GetValue<T>(void* p, string name) => EngineStore.Get<T>(p, name);
	internal static void SetValue(void* p, string name, object value) => EngineStore.Set(p, name, value);
}
