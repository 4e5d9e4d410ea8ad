/*
 * Wraps a native display style, exposing its project and a native reference count. IncrementRef
 * and DecrementRef change that count and return the value the native call reports, cast from long
 * to int. IsMultiplyReferenced reads a native boolean.
 */
using System;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.Gis.Map.Project;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.DisplayManagement
{
    [Wrapper("AcMapDMStyle")]
    public class Style : DBObject
    {
        unsafe internal AcMapDMStyle* GetImpObj()
        {
            IntPtr unmanagedObj = this.UnmanagedObject;
            AcMapDMStyle* obj_ptr = (AcMapDMStyle*)unmanagedObj.ToPointer();
            System.GC.KeepAlive(this);
            return obj_ptr;
        }

        #region Constructors
        /// <summary>
        /// Reachable only from a derived wrapper such as DefaultStyle or from within the assembly,
        /// since the constructor is protected internal.
        /// </summary>
        protected internal Style(IntPtr unmanagedPointer, bool autoDelete)
            : base(unmanagedPointer, autoDelete)
        {
        }
        #endregion

        #region Properties

        public unsafe ProjectModel Project
        {
            get
            {
                IntPtr pProj;
                AcMapProject* pAcMapProj = this.GetImpObj()->GetProject();

                pProj = new System.IntPtr(pAcMapProj);
                // Each read wraps the native project pointer through ProjectModel.Create, as
                // Item.MapProject does.
                ProjectModel project = ProjectModel.Create(pProj);
                System.GC.KeepAlive(this);
                return project;
            }

        }
        #endregion

        #region Methods

        public unsafe int IncrementRef()
        {
            long ret_val = this.GetImpObj()->IncrementRef();
            System.GC.KeepAlive(this);
            return (int)ret_val;
        }

        public unsafe int DecrementRef()
        {
            long ret_val = this.GetImpObj()->DecrementRef();
            System.GC.KeepAlive(this);
            return (int)ret_val;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool IsMultiplyReferenced()
        {
            bool ret_val = ((bool)this.GetImpObj()->IsMultiplyReferenced());
            System.GC.KeepAlive(this);
            return ret_val;
        }

        #endregion
    }
}
