/*
 * Wraps a native thematic table text item as a DBObject and declares the insertion point and
 * justification choices for it. Assign copies another item's native state into this one.
 * GetHashCode uses the native object's address.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map.Internal;

namespace Autodesk.Gis.Map.DisplayManagement
{
  [Wrapper("AcMapDMThematicTableItemText")]
  public class ThematicTableItemText : DBObject
  {
    /// <summary>
    /// Members are numbered 0 to 6 without gaps.
    /// </summary>
    public enum ThematicTableItemInsertionPoint
    {
      Center = 0,
      Centroid = 1,
      LabelPoint = 2,
      X1 = 3,
      X2 = 4,
      X3 = 5,
      X4 = 6,
    }
    /// <summary>
    /// Members are numbered 0 to 3. This set is separate from
    /// StylizationEntityTextStyle.JustificationType, whose Left, Center, Middle and Right carry the
    /// same numbers.
    /// </summary>
    public enum ThematicTableItemJustificationType
    {
      LeftJust = 0,
      CenterJust = 1,
      MiddleJust = 2,
      RightJust = 3,
    }
    internal virtual unsafe AcMapDMThematicTableItemText* GetImpObj()
    {
      unsafe
      {
        System.IntPtr ptr = UnmanagedObject;
        void* pUnmanagedObject = (void*)ptr;
        GC.KeepAlive(this);
        return (AcMapDMThematicTableItemText*)pUnmanagedObject;
      }
    }
    protected internal ThematicTableItemText(IntPtr unmanagedObjPtr, bool autoDelete):
      base(unmanagedObjPtr, autoDelete)
    {
    }
    /// <summary>
    /// Data is copied from other into this item. A null other throws when its pointer is fetched,
    /// before the native assign runs.
    /// </summary>
    public unsafe void Assign(ThematicTableItemText other)
    {
      unsafe
      {
        AcMapDMThematicTableItemText* pThisPtr = GetImpObj();
        AcMapDMThematicTableItemText* pOtherPtr = other.GetImpObj();
        AcMapDMThematicTableItemText.assign(pThisPtr, pOtherPtr);
      }
      GC.KeepAlive(this);
    }
    public override int GetHashCode()
    {
      unsafe
      {
        int retValue = (int)UnmanagedObject;
        GC.KeepAlive(this);
        return retValue;
      }
    }
  }
}
