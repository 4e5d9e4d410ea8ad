/*
 * Wraps a native annotation style for stylization entities. Callers can set scale, rotation, line
 * weight and color, and can read color back. Each member resolves the typed native pointer with
 * GetImpObj, performs a single native call, and keeps the wrapper alive until that call is done.
 * The ...IsExpression queries report, for each property, whether the native style treats it as an
 * expression. IsSymbolStyle reports the native symbol-style flag.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map.Internal;

namespace Autodesk.Gis.Map.DisplayManagement
{
  [Wrapper("AcMapDMSEAnnotationStyle")]
  public class StylizationEntityAnnotationStyle : StylizationEntityStyle
  {
    internal unsafe AcMapDMSEAnnotationStyle* GetImpObj()
    {
      unsafe
      {
        System.IntPtr ptr = UnmanagedObject;
        void* pUnmanagedObject = (void*)ptr;
        GC.KeepAlive(this);
        return (AcMapDMSEAnnotationStyle*)pUnmanagedObject;
      }
    }
    protected internal StylizationEntityAnnotationStyle(IntPtr unmanagedObjPtr,
      bool autoDelete):
      base(unmanagedObjPtr, autoDelete)
    {
    }
    public unsafe bool IsSymbolStyle()
    {
      unsafe
      {
        // The conditional turns whatever the native call yields into a plain managed bool.
        bool pRetVal =
          AcMapDMSEAnnotationStyle.isSymbolStyle(GetImpObj()) ? true : false;
        GC.KeepAlive(this);
        return pRetVal;
      }
    }
    public unsafe double Scale
    {
      set
      {
        unsafe
        {
          Interop.Check(AcMapDMSEAnnotationStyle.setScale(GetImpObj(), (double)value));
        }
        GC.KeepAlive(this);
      }
    }
    public unsafe double Rotation
    {
      set
      {
        unsafe
        {
          Interop.Check(AcMapDMSEAnnotationStyle.setRotation(GetImpObj(), (double)value));
        }
        GC.KeepAlive(this);
      }
    }
    public unsafe Autodesk.AutoCAD.DatabaseServices.LineWeight LineWeight
    {
      set
      {
        unsafe
        {
          // The managed LineWeight is passed through int into the native enum, so the numeric
          // values of the two enums must match one for one.
          Interop.Check(AcMapDMSEAnnotationStyle.setLineWeight(GetImpObj(),
            (AcDb.LineWeight)((int)(value))));
        }
        GC.KeepAlive(this);
      }
    }
    public unsafe Autodesk.AutoCAD.Colors.Color Color
    {
      get
      {
        // The getter builds a fresh Color on each read and lets native code fill it in. Editing
        // the returned object does not change the style until it is assigned back through the
        // setter.
        Autodesk.AutoCAD.Colors.Color retValue = DisplayEngine.NewColor();
        if (null == retValue)
          throw new OutOfMemoryException();
        unsafe
        {
          // This is the new Color's own native AcCmColor, which getColor writes into directly.
          AcCmColor* pUnmanagedRetVal = (AcCmColor*)((IntPtr)((DisposableWrapper)retValue).UnmanagedObject).ToPointer();
          Interop.Check(AcMapDMSEAnnotationStyle.getColor(GetImpObj(), pUnmanagedRetVal));
        }
        GC.KeepAlive(this);
        return retValue;
      }
      set
      {
        unsafe
        {
          // The native setColor reads from the value's unmanaged color. A null value fails here
          // with a NullReferenceException before any native call is made.
          AcCmColor* pNewValue =
            (AcCmColor*)((IntPtr)((DisposableWrapper)value).UnmanagedObject).ToPointer();
          Interop.Check(AcMapDMSEAnnotationStyle.setColor(GetImpObj(), pNewValue));
        }
        GC.KeepAlive(this);
      }
    }
    public unsafe bool ScaleIsExpression()
    {
      unsafe
      {
        bool pRetVal = (bool)AcMapDMSEAnnotationStyle.scaleIsExpression(GetImpObj());
        GC.KeepAlive(this);
        return pRetVal;
      }
    }
    public unsafe bool RotationIsExpression()
    {
      unsafe
      {
        bool pRetVal = (bool)AcMapDMSEAnnotationStyle.rotationIsExpression(GetImpObj());
        GC.KeepAlive(this);
        return pRetVal;
      }
    }
    public unsafe bool LineWeightIsExpression()
    {
      unsafe
      {
        bool pRetVal = (bool)AcMapDMSEAnnotationStyle.lineWeightIsExpression(GetImpObj());
        GC.KeepAlive(this);
        return pRetVal;
      }
    }
    public unsafe bool ColorIsExpression()
    {
      unsafe
      {
        bool pRetVal = (bool)AcMapDMSEAnnotationStyle.colorIsExpression(GetImpObj());
        GC.KeepAlive(this);
        return pRetVal;
      }
    }
    public unsafe bool LayerIsExpression()
    {
      unsafe
      {
        bool pRetVal = (bool)AcMapDMSEAnnotationStyle.layerIsExpression(GetImpObj());
        GC.KeepAlive(this);
        return pRetVal;
      }
    }
    public unsafe bool LinetypeIsExpression()
    {
      unsafe
      {
        bool pRetVal = (bool)AcMapDMSEAnnotationStyle.linetypeIsExpression(GetImpObj());
        GC.KeepAlive(this);
        return pRetVal;
      }
    }
  }
}
