/*
 * Wraps a native hatch style for stylization entities. It has write-only scale and rotation, a
 * color that can be read and written, and a query for each property's expression state. Every
 * member gets the typed native pointer from GetImpObj, makes one native call, and then calls
 * GC.KeepAlive so the wrapper is not collected while native code uses its pointer. Calls that
 * return a status go through Interop.Check.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map.Internal;

namespace Autodesk.Gis.Map.DisplayManagement
{
  [Wrapper("AcMapDMSEHatchStyle")]
  public class StylizationEntityHatchStyle : StylizationEntityStyle
  {
    internal unsafe AcMapDMSEHatchStyle* GetImpObj()
    {
      unsafe
      {
        System.IntPtr ptr = UnmanagedObject;
        void* pUnmanagedObject = (void*)ptr;
        GC.KeepAlive(this);
        return (AcMapDMSEHatchStyle*)pUnmanagedObject;
      }
    }
    protected internal StylizationEntityHatchStyle(IntPtr unmanagedObjPtr, bool autoDelete):
      base(unmanagedObjPtr, autoDelete)
    {
    }

    public unsafe double Scale
    {
      set
      {
        unsafe
        {
          // Scale and Rotation have no getters. Only their expression state can be queried,
          // through ScaleIsExpression and RotationIsExpression.
          Interop.Check(AcMapDMSEHatchStyle.setScale(GetImpObj(), (double)value));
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
          Interop.Check(AcMapDMSEHatchStyle.setRotation(GetImpObj(), (double)value));
        }
        GC.KeepAlive(this);
      }
    }
    public unsafe Autodesk.AutoCAD.Colors.Color Color
    {
      get
      {
        // Each read returns a new Color filled in by the native getColor. Changes to that Color
        // reach the style only when it is passed back to the setter.
        Autodesk.AutoCAD.Colors.Color retValue = DisplayEngine.NewColor();
        if (null == retValue)
          throw new OutOfMemoryException();
        unsafe
        {
          AcCmColor* pUnmanagedRetVal = (AcCmColor*)((IntPtr)((DisposableWrapper)retValue).UnmanagedObject).ToPointer();
          Interop.Check(AcMapDMSEHatchStyle.getColor(GetImpObj(), pUnmanagedRetVal));
        }
        GC.KeepAlive(this);
        return retValue;
      }
      set
      {
        unsafe
        {
          // A null value throws NullReferenceException on this cast, before the native setColor is
          // reached.
          AcCmColor* pNewValue =
            (AcCmColor*)((IntPtr)((DisposableWrapper)value).UnmanagedObject).ToPointer();
          Interop.Check(AcMapDMSEHatchStyle.setColor(GetImpObj(), pNewValue));
        }
        GC.KeepAlive(this);
      }
    }
    /// <summary>
    /// Reports only the expression state of scale; the scale value itself cannot be read through
    /// this class.
    /// </summary>
    public unsafe bool ScaleIsExpression()
    {
      unsafe
      {
        bool pRetVal = (bool)AcMapDMSEHatchStyle.scaleIsExpression(GetImpObj());
        GC.KeepAlive(this);
        return pRetVal;
      }
    }
    public unsafe bool RotationIsExpression()
    {
      unsafe
      {
        bool pRetVal = (bool)AcMapDMSEHatchStyle.rotationIsExpression(GetImpObj());
        GC.KeepAlive(this);
        return pRetVal;
      }
    }
    public unsafe bool ColorIsExpression()
    {
      unsafe
      {
        bool pRetVal = (bool)AcMapDMSEHatchStyle.colorIsExpression(GetImpObj());
        GC.KeepAlive(this);
        return pRetVal;
      }
    }
    public unsafe bool LayerIsExpression()
    {
      unsafe
      {
        bool pRetVal = (bool)AcMapDMSEHatchStyle.layerIsExpression(GetImpObj());
        GC.KeepAlive(this);
        return pRetVal;
      }
    }
  }
}
