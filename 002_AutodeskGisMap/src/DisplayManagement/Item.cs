/*
 * Base wrapper for display management items, built on DBObject, which gives every subclass a
 * legend detail level and the map project that the native item reports. Both properties read or
 * write through the typed native pointer in a single call.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.Gis.Map.Project;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.DisplayManagement
{
    [Wrapper("AcMapDMItem")]
    public class Item : DBObject
    {
        unsafe internal AcMapDMItem* GetImpObj()
        {
            IntPtr unmanagedObj = this.UnmanagedObject;
            AcMapDMItem* obj_ptr = (AcMapDMItem*)unmanagedObj.ToPointer();
            System.GC.KeepAlive(this);
            return obj_ptr;
        }
        #region Constructors
        protected internal Item(IntPtr unmanagedObjPtr, bool autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {
        }
        #endregion


        #region Public Methods and Properties
        public unsafe Item.LegendDetailLevelType LegendDetailLevel
        {
            get
            {
                AcMapDMItem.ELegendDetailLevel ret_val = this.GetImpObj()->GetLegendDetailLevel();
                System.GC.KeepAlive(this);
                return (Item.LegendDetailLevelType)ret_val;
            }
            set
            {
                // A plain cast to the native enum, so any int value reaches the native call
                // unvalidated.
                this.GetImpObj()->SetLegendDetailLevel((AcMapDMItem.ELegendDetailLevel)value);
                System.GC.KeepAlive(this);
            }
        }

        public unsafe ProjectModel MapProject
        {
            get
            {
                IntPtr pProj;
                AcMapProject* pAcMapProj = this.GetImpObj()->GetMapProject();

                pProj = new System.IntPtr(pAcMapProj);
                // Wraps the returned native pointer through ProjectModel.Create on every read.
                ProjectModel project = ProjectModel.Create(pProj);
                System.GC.KeepAlive(this);
                return project;
            }
        }

        /// <summary>
        /// LegendDefault and LegendExpanded both equal 1, so the getter cannot tell them apart and
        /// either name may print for that value.
        /// </summary>
        public enum LegendDetailLevelType
        {
            LegendDefault = 1,
            LegendExpanded = 1,
            LegendCompressed = 2,
        }


        #endregion

    }
}
