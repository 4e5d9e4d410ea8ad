/*
 * Exposes a native default style's fade setting and style type to managed code. Each member
 * fetches the typed native pointer, makes one native call, and keeps the wrapper reachable until
 * that call returns. The setters and ClearFade pass the native status to Interop.Check, so a
 * failing status surfaces as an exception, while the getters return the native value directly.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.DisplayManagement
{
    [Wrapper("AcMapDMDefaultStyle")]
    public class DefaultStyle : Style
    {
        unsafe internal AcMapDMDefaultStyle* GetImpObj()
        {
            IntPtr unmanagedObj = this.UnmanagedObject;
            AcMapDMDefaultStyle* obj_ptr = (AcMapDMDefaultStyle*)unmanagedObj.ToPointer();
            System.GC.KeepAlive(this);
            return obj_ptr;
        }

        #region Constructors
        protected internal DefaultStyle(IntPtr unmanagedPointer, bool autoDelete)
            : base(unmanagedPointer, autoDelete)
        {
        }
        #endregion
        #region Public methods and properties

        /// <summary>
        /// Write-only: the fade can be set or cleared here but not read back, and IsFadeCleared
        /// reports only whether it was cleared.
        /// </summary>
        public unsafe byte Fade
        {
            set
            {
                Autodesk.AutoCAD.Runtime.Interop.Check((int)this.GetImpObj()->SetFade(value));
                System.GC.KeepAlive(this);
            }
        }

        public unsafe void ClearFade()
        {
            Autodesk.AutoCAD.Runtime.Interop.Check((int)this.GetImpObj()->ClearFade());
            System.GC.KeepAlive(this);
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool IsFadeCleared()
        {
            bool ret_val = this.GetImpObj()->IsFadeCleared();
            System.GC.KeepAlive(this);
            return ret_val;
        }

        public unsafe DefaultStyle.DefaultStyleType StyleType
        {
            get
            {
                AcMapDMDefaultStyle.DefaultStyleType ret_val = this.GetImpObj()->GetStyleType();
                System.GC.KeepAlive(this);
                // Plain enum casts in both directions, so a native value outside the managed enum
                // passes through unchanged rather than failing.
                return (DefaultStyle.DefaultStyleType)ret_val;
            }
            set
            {
                Autodesk.AutoCAD.Runtime.Interop.Check((int)this.GetImpObj()->SetStyleType((AcMapDMDefaultStyle.DefaultStyleType)value));
                System.GC.KeepAlive(this);
            }
        }

        public enum DefaultStyleType
        {
            EntityFade = 0,
        }

        #endregion

    }
}
