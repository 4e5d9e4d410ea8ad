// Stand-in for the CAD host's managed wrapper base (Autodesk.AutoCAD.Runtime): DisposableWrapper, RXObject, WrapperAttribute, Interop, DynamicLinker.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;

namespace Autodesk.AutoCAD.Runtime
{
    [AttributeUsage(AttributeTargets.All, Inherited = false)]
    public sealed class WrapperAttribute : Attribute
    {
        public WrapperAttribute(string unmanagedClassName) { UnmanagedClassName = unmanagedClassName; }
        public string UnmanagedClassName { get; }
    }

    public abstract class DisposableWrapper : MarshalByRefObject, IDisposable
    {
        IntPtr m_p; bool m_auto;
        protected DisposableWrapper() { }
        protected DisposableWrapper(IntPtr unmanagedPointer, bool autoDelete) { m_p = unmanagedPointer; m_auto = autoDelete; }
        ~DisposableWrapper() { Dispose(false); }
        public IntPtr UnmanagedObject => m_p;
        public bool AutoDelete => m_auto;
        public bool IsDisposed => m_p == IntPtr.Zero;
        public void Dispose() { Dispose(true); GC.SuppressFinalize(this); }
        protected virtual void Dispose(bool disposing) { if (m_p != IntPtr.Zero && m_auto) DeleteUnmanagedObject(); m_p = IntPtr.Zero; }
        protected virtual void DeleteUnmanagedObject() { }
        public static DisposableWrapper Create(Type type, IntPtr unmanagedPointer, bool autoDelete) =>
            unmanagedPointer == IntPtr.Zero ? null : (DisposableWrapper)Activator.CreateInstance(type, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, new object[] { unmanagedPointer, autoDelete }, null);
    }

    public class RXObject : DisposableWrapper
    {
        /// <summary>The native class of each object the engine hands out (what the native object's isA() tells the real host).</summary>
        public static readonly Dictionary<IntPtr, string> NativeClass = new Dictionary<IntPtr, string>();
        static Dictionary<string, Type> s_types;
        protected internal RXObject(IntPtr unmanagedPointer, bool autoDelete) : base(unmanagedPointer, autoDelete) { }
        /// <summary>A new zeroed native block of the class, as the host hands one out; never freed, so its address is not reused.</summary>
        internal static IntPtr NewBlock(string nativeClass) { IntPtr p = Marshal.AllocHGlobal(8); Marshal.WriteInt64(p, 0); NativeClass[p] = nativeClass; return p; }
        public static RXObject Create(IntPtr unmanagedPointer, bool autoDelete) =>
            (RXObject)Create(NativeClass.TryGetValue(unmanagedPointer, out var n) && WrapperType(n) is Type t ? t : typeof(RXObject), unmanagedPointer, autoDelete);
        /// <summary>The managed class whose [Wrapper] names the native class.</summary>
        public static Type WrapperType(string nativeClass)
        {
            if (s_types == null)
            {
                var d = new Dictionary<string, Type>();
                foreach (var a in AppDomain.CurrentDomain.GetAssemblies())
                {
                    Type[] ts; try { ts = a.GetTypes(); } catch (ReflectionTypeLoadException e) { ts = e.Types.Where(x => x != null).ToArray(); }
                    foreach (var t in ts) if (t.GetCustomAttribute<WrapperAttribute>() is WrapperAttribute w) d[w.UnmanagedClassName] = t;
                }
                s_types = d;
            }
            return s_types.TryGetValue(nativeClass, out var r) ? r : null;
        }
    }

    [Wrapper("AcRxClass")]
    public class RXClass : RXObject { protected internal RXClass(IntPtr p, bool a) : base(p, a) { } }

    public sealed class Interop
    {
        Interop() { }
        /// <summary>Throws for any status other than eOk (0).</summary>
        public static void Check(int returnValue) { if (returnValue != 0) throw new InvalidOperationException("ErrorStatus " + returnValue); }
    }

    public sealed class DynamicLinker
    {
        /// <summary>
        /// Nothing here adds to this set, so IsModuleLoaded is false for every name, and
        /// UnloadModule removes nothing and ignores asCommand, unlike the host, which tracks the
        /// modules it has loaded.
        /// </summary>
        readonly HashSet<string> m_loaded = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
        public bool IsModuleLoaded(string name) => m_loaded.Contains(name);
        public bool UnloadModule(string name, bool asCommand) => m_loaded.Remove(name);
    }

    public static class SystemObjects
    {
        public static DynamicLinker DynamicLinker { get; } = new DynamicLinker();
    }
}
