/*
 * Wraps a native attached-drawings query element as a subtype of CurrentDwgQueryElement. It adds a
 * typed pointer accessor and a constructor that passes an existing native pointer and ownership
 * flag up the Element and Item chain.
 */
using System;
using System.Runtime.CompilerServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.DisplayManagement
{
    [Wrapper("AcMapDMAttachedDwgsQueryElement")]
    public class AttachedDwgsQueryElement : CurrentDwgQueryElement
    {
        unsafe internal AcMapDMAttachedDwgsQueryElement* GetImpObj()
        {
            IntPtr unmanagedObj = this.UnmanagedObject;
            AcMapDMAttachedDwgsQueryElement* obj_ptr = (AcMapDMAttachedDwgsQueryElement*)unmanagedObj.ToPointer();
            System.GC.KeepAlive(this);
            return obj_ptr;
        }
        protected internal AttachedDwgsQueryElement(IntPtr unmanagedObjPtr, bool autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {
        }
    }
}
