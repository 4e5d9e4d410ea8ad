/*
 * Exposes write-only raster display settings for brightness, contrast, fade and transparency, with
 * a way to clear each one and to ask whether it is cleared. Every member gets the typed native
 * pointer through GetImpObj, makes one native call, and then calls GC.KeepAlive so the wrapper
 * stays reachable until that call returns. Setters and Clear methods pass the native status to
 * Interop.Check. The Is...Cleared queries return the native result directly.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map.Internal;

namespace Autodesk.Gis.Map.DisplayManagement
{
  [Wrapper("AcMapDMRasterStyle")]
  public class RasterStyle : Style
  {
    internal unsafe AcMapDMRasterStyle* GetImpObj()
    {
      unsafe
      {
        System.IntPtr ptr = UnmanagedObject;
        void* pUnmanagedObject = (void*)ptr;
        GC.KeepAlive(this);
        return (AcMapDMRasterStyle*)pUnmanagedObject;
      }
    }
    protected internal RasterStyle(IntPtr unmanagedPointer, bool autoDelete):
      base(unmanagedPointer, autoDelete)
    {
    }

    public unsafe byte Brightness
    {
      set
      {
        unsafe
        {
          // The byte is cast to sbyte, so values 0 to 127 arrive unchanged, and in an unchecked
          // context 200 arrives as -56.
          Interop.Check(AcMapDMRasterStyle.setBrightness(GetImpObj(), (sbyte)value));
        }
        // Without this call the wrapper could become unreachable during the native call and be
        // finalized, which could release the native style while it is still in use.
        GC.KeepAlive(this);
      }
    }
    public unsafe byte Contrast
    {
      set
      {
        unsafe
        {
          Interop.Check(AcMapDMRasterStyle.setContrast(GetImpObj(), (sbyte)value));
        }
        GC.KeepAlive(this);
      }
    }
    public unsafe byte Fade
    {
      set
      {
        unsafe
        {
          Interop.Check(AcMapDMRasterStyle.setFade(GetImpObj(), (sbyte)value));
        }
        GC.KeepAlive(this);
      }
    }
    public unsafe bool Transparency
    {
      set
      {
        unsafe
        {
          Interop.Check(AcMapDMRasterStyle.setTransparency(GetImpObj(),
            (bool)value));
        }
        GC.KeepAlive(this);
      }
    }
    /// <summary>
    /// To read back whether brightness is currently cleared, call IsBrightnessCleared afterwards.
    /// </summary>
    public unsafe void ClearBrightness()
    {
      unsafe
      {
        Interop.Check(AcMapDMRasterStyle.clearBrightness(GetImpObj()));
      }
      GC.KeepAlive(this);
    }
    public unsafe void ClearContrast()
    {
      unsafe
      {
        Interop.Check(AcMapDMRasterStyle.clearContrast(GetImpObj()));
      }
      GC.KeepAlive(this);
    }
    public unsafe void ClearFade()
    {
      unsafe
      {
        Interop.Check(AcMapDMRasterStyle.clearFade(GetImpObj()));
      }
      GC.KeepAlive(this);
    }
    public unsafe void ClearTransparency()
    {
      unsafe
      {
        Interop.Check(AcMapDMRasterStyle.clearTransparency(GetImpObj()));
      }
      GC.KeepAlive(this);
    }
    public unsafe bool IsBrightnessCleared()
    {
      unsafe
      {
        bool pRetVal = (bool)AcMapDMRasterStyle.isBrightnessCleared(GetImpObj());
        GC.KeepAlive(this);
        return pRetVal;
      }
    }
    public unsafe bool IsContrastCleared()
    {
      unsafe
      {
        bool pRetVal = (bool)AcMapDMRasterStyle.isContrastCleared(GetImpObj());
        GC.KeepAlive(this);
        return pRetVal;
      }
    }
    public unsafe bool IsFadeCleared()
    {
      unsafe
      {
        bool pRetVal = (bool)AcMapDMRasterStyle.isFadeCleared(GetImpObj());
        GC.KeepAlive(this);
        return pRetVal;
      }
    }
    public unsafe bool IsTransparencyCleared()
    {
      unsafe
      {
        bool pRetVal = (bool)AcMapDMRasterStyle.isTransparencyCleared(GetImpObj());
        GC.KeepAlive(this);
        return pRetVal;
      }
    }
  }
}
