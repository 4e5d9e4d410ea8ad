/*
 * Reads a native map value through typed getters; each property fetches the native object with
 * GetImpObj and returns its Int16, Int32, double or string form. StrValue copies the native
 * characters into a new managed string on each read, so later native changes do not alter a string
 * already returned.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using Autodesk.AutoCAD.Runtime;

#pragma warning disable CS1591

namespace Autodesk.Gis.Map.Utilities
{
  public sealed partial class MapValue : DisposableWrapper
  {
    internal unsafe AcMapValue* GetImpObj()
    {
      AcMapValue* impObj = (AcMapValue*)UnmanagedObject.ToPointer();
      GC.KeepAlive(this);
      return impObj;
    }

    internal MapValue(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete) : base(unmanagedObjPtr, autoDelete) { }

    public unsafe short Int16Value
    {
      get
      {
        short ret = GetImpObj()->getInt16();
        GC.KeepAlive(this);
        return ret;
      }
    }

    public unsafe int Int32Value
    {
      get
      {
        int ret = GetImpObj()->getInt32();
        GC.KeepAlive(this);
        return ret;
      }
    }

    public unsafe double DoubleValue
    {
      get
      {
        double ret = GetImpObj()->getDouble();
        GC.KeepAlive(this);
        return ret;
      }
    }

    public unsafe string StrValue
    {
      get
      {
        string ret = new string(GetImpObj()->getString());
        GC.KeepAlive(this);
        return ret;
      }
    }
  }
}
