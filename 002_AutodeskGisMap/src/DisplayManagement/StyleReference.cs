/*
 * Wraps a native style reference and exposes its enabled flag, plus a query and a command about
 * whether the reference is unique. The style reference event argument classes carry instances of
 * it to handlers.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.Gis.Map.Project;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.DisplayManagement
{
    [Wrapper("AcMapDMStyleReference")]
    public class StyleReference : DBObject
    {
        /// <summary>
        /// Unlike the other accessors in this area, this one is virtual, so a derived reference
        /// class can override it and calls made through StyleReference reach the override.
        /// </summary>
        unsafe internal virtual AcMapDMStyleReference* GetImpObj()
        {
            IntPtr unmanagedObj = this.UnmanagedObject;
            AcMapDMStyleReference* obj_ptr = (AcMapDMStyleReference*)unmanagedObj.ToPointer();
            System.GC.KeepAlive(this);
            return obj_ptr;
        }
        protected internal StyleReference(IntPtr unmanagedObjPtr, bool autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {
        }
        #region Methods and Properties

        public unsafe bool Enabled
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool ret_val = ((bool)this.GetImpObj()->GetEnabled());
                System.GC.KeepAlive(this);
                return ret_val;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                // The setter passes the native status to Interop.Check, and the value marshals as
                // a one-byte boolean.
                Autodesk.AutoCAD.Runtime.Interop.Check((int)this.GetImpObj()->SetEnabled(value));
                System.GC.KeepAlive(this);
            }
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool IsUniqueReference()
        {
            bool ret_val = this.GetImpObj()->IsUnique();
            System.GC.KeepAlive(this);
            return ret_val;
        }

        /// <summary>
        /// Returns nothing; IsUniqueReference reads the resulting state.
        /// </summary>
        public unsafe void MakeUniqueReference()
        {
            this.GetImpObj()->MakeUnique();
            System.GC.KeepAlive(this);
        }
        #endregion


    }
}
