/*
 * Wraps two native creation-settings objects as managed, disposable objects: a base wrapper and a
 * sealed point-specific subclass. The subclass reuses the base constructor and its ownership flag.
 * Each class passes its native pointer to other internal code through GetImpObj, which reads the
 * handle held by DisposableWrapper and reinterprets it as the matching native type.
 */
using System;
using Autodesk.AutoCAD.Runtime;
using System.Runtime.InteropServices;
using Autodesk.Gis.Map;
using Autodesk.Gis.Map.Topology;

namespace Autodesk.Gis.Map.Topology
{
    /// <summary>
    /// Represents the entity creation settings.
    /// </summary>
    [Wrapper("AcMapEntityCreationSettings")]
    public class EntityCreationSettings: DisposableWrapper
    {
        internal unsafe AcMapEntityCreationSettings* GetImpObj()
        {
            IntPtr o;
            
            o = UnmanagedObject;
            try
            {
                
                return (AcMapEntityCreationSettings*) o.ToPointer();
            }
            finally
            {
                // Keeps this wrapper reachable until the handle has been read, so the native
                // object cannot be finalized partway through the call.
                GC.KeepAlive(this);
            }
            
        }
    
        /// <summary>
        /// The autoDelete flag goes to DisposableWrapper, which decides whether disposing this
        /// wrapper also deletes the native object.
        /// </summary>
        internal EntityCreationSettings(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete) :
            base(unmanagedObjPtr, autoDelete)
        {
        }

    }
    
    /// <summary>
    /// Represents the point creation settings.
    /// </summary>
    /// 
    [Wrapper("AcMapPointCreationSettings")]
    public sealed class PointCreationSettings: EntityCreationSettings
    {
        /// <summary>
        /// Hides the base GetImpObj, so a caller holding a PointCreationSettings gets the
        /// point-typed pointer over the same handle.
        /// </summary>
        internal unsafe new AcMapPointCreationSettings* GetImpObj()
        {
            IntPtr o;
            
            o = UnmanagedObject;
            try
            {
                
                return (AcMapPointCreationSettings*) o.ToPointer();
            }
            finally
            {
                GC.KeepAlive(this);
            }
            
        }
    
        internal PointCreationSettings(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete) :
            base(unmanagedObjPtr, autoDelete)
        {            
        }

        
    }
}
