/*
 * Wraps a native text style for stylization entities, letting callers set height, rotation and
 * justification and read back the color. Each member gets the typed native pointer from GetImpObj,
 * makes a single native call, and keeps the wrapper alive with GC.KeepAlive until the call
 * returns. The ...IsExpression methods report the native expression flag for each property. These
 * include style and layer, which have no setters on this class.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map.Internal;

namespace Autodesk.Gis.Map.DisplayManagement
{
  [Wrapper("AcMapDMSETextStyle")]
  public class StylizationEntityTextStyle : StylizationEntityStyle
  {
    /// <summary>
    /// Members are numbered 0 to 13 and reach native code by their integer value, so adding or
    /// reordering members changes what the native side receives.
    /// </summary>
    public enum JustificationType
    {
      Left = 0,
      Center = 1,
      Middle = 2,
      Right = 3,
      TopLeft = 4,
      TopCenter = 5,
      TopRight = 6,
      MiddleLeft = 7,
      MiddleCenter = 8,
      MiddleRight = 9,
      BottomLeft = 10,
      BottomCenter = 11,
      BottomRight = 12,
      None = 13,
    }
    internal virtual unsafe AcMapDMSETextStyle* GetImpObj()
    {
      unsafe
      {
        System.IntPtr ptr = UnmanagedObject;
        void* pUnmanagedObject = (void*)ptr;
        GC.KeepAlive(this);
        return (AcMapDMSETextStyle*)pUnmanagedObject;
      }
    }
    protected internal StylizationEntityTextStyle(IntPtr unmanagedObjPtr, bool autoDelete):
      base(unmanagedObjPtr, autoDelete)
    {
    }
    public unsafe double Height
    {
      set
      {
        unsafe
        {
          Interop.Check(AcMapDMSETextStyle.setHeight(GetImpObj(), (double)value));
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
          Interop.Check(AcMapDMSETextStyle.setRotation(GetImpObj(), (double)value));
        }
        GC.KeepAlive(this);
      }
    }
    public unsafe StylizationEntityTextStyle.JustificationType Justification
    {
      set
      {
        unsafe
        {
          // The enum goes through int into the native Justification type. For example,
          // MiddleCenter is sent as 8 and None as 13.
          Interop.Check(AcMapDMSETextStyle.setJustification(GetImpObj(),
            (AcMapDMSETextStyle.Justification)((int)(value))));
        }
        GC.KeepAlive(this);
      }
    }
    public unsafe Autodesk.AutoCAD.Colors.Color Color
    {
      // Color is read-only on this type. The getter creates a new Color, lets the native getColor
      // write into its unmanaged AcCmColor, and returns it, so editing the result does not alter
      // the style.
      get
      {
        Autodesk.AutoCAD.Colors.Color retValue = DisplayEngine.NewColor();
        // A null result from NewColor is raised as OutOfMemoryException, instead of failing at the
        // pointer cast below.
        if (null == retValue)
          throw new OutOfMemoryException();
        unsafe
        {
          AcCmColor* pUnmanagedRetVal = (AcCmColor*)((IntPtr)((DisposableWrapper)retValue).UnmanagedObject).ToPointer();
          Interop.Check(AcMapDMSETextStyle.getColor(GetImpObj(), pUnmanagedRetVal));
        }
        GC.KeepAlive(this);
        return retValue;
      }
    }
    public unsafe bool HeightIsExpression()
    {
      unsafe
      {
        bool pRetVal = (bool)AcMapDMSETextStyle.heightIsExpression(GetImpObj());
        GC.KeepAlive(this);
        return pRetVal;
      }
    }
    public unsafe bool RotationIsExpression()
    {
      unsafe
      {
        bool pRetVal = (bool)AcMapDMSETextStyle.rotationIsExpression(GetImpObj());
        GC.KeepAlive(this);
        return pRetVal;
      }
    }
    public unsafe bool JustificationIsExpression()
    {
      unsafe
      {
        bool pRetVal = (bool)AcMapDMSETextStyle.justificationIsExpression(GetImpObj());
        GC.KeepAlive(this);
        return pRetVal;
      }
    }
    public unsafe bool ColorIsExpression()
    {
      unsafe
      {
        bool pRetVal = (bool)AcMapDMSETextStyle.colorIsExpression(GetImpObj());
        GC.KeepAlive(this);
        return pRetVal;
      }
    }
    public unsafe bool StyleIsExpression()
    {
      unsafe
      {
        bool pRetVal = (bool)AcMapDMSETextStyle.styleIsExpression(GetImpObj());
        GC.KeepAlive(this);
        return pRetVal;
      }
    }
    public unsafe bool LayerIsExpression()
    {
      unsafe
      {
        bool pRetVal = (bool)AcMapDMSETextStyle.layerIsExpression(GetImpObj());
        GC.KeepAlive(this);
        return pRetVal;
      }
    }
  }
}
