/*
 * Wraps a native base display element directly under Element. It only exposes a typed native
 * pointer and forwards construction, so all of its behavior comes from Element and Item.
 */
using System;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.DisplayManagement
{
    [Wrapper("AcMapDMBaseElement")]
    public class BaseElement : Element
    {
        unsafe internal AcMapDMBaseElement* GetImpObj()
        {
            IntPtr unmanagedObj = this.UnmanagedObject;
            AcMapDMBaseElement* obj_ptr = (AcMapDMBaseElement*)unmanagedObj.ToPointer();
            System.GC.KeepAlive(this);
            return obj_ptr;
        }
        protected internal BaseElement(IntPtr unmanagedObjPtr, bool autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {
        }
    }
}
