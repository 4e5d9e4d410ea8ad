/*
 * Wraps a native current-drawing query element, a direct Element subtype that
 * AttachedDwgsQueryElement extends. It adds a typed native pointer accessor and forwards the
 * native pointer and ownership flag to Element.
 */
using System;
using System.Runtime.CompilerServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.Gis.Map.Project;

namespace Autodesk.Gis.Map.DisplayManagement
{
    [Wrapper("AcMapDMCurrentDwgQueryElement")]
    public class CurrentDwgQueryElement : Element
    {
        unsafe internal AcMapDMCurrentDwgQueryElement* GetImpObj()
        {
            IntPtr unmanagedObj = this.UnmanagedObject;
            AcMapDMCurrentDwgQueryElement* obj_ptr = (AcMapDMCurrentDwgQueryElement*)unmanagedObj.ToPointer();
            System.GC.KeepAlive(this);
            return obj_ptr;
        }
        protected internal CurrentDwgQueryElement(IntPtr unmanagedObjPtr, bool autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {
        }
    }
}
