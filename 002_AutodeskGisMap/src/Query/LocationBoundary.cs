/*
 * Gives each native location boundary kind a managed wrapper class in one inheritance tree.
 * AllBoundary, PointBoundary, FenceBoundary and PolylineBoundary derive from LocationBoundary.
 * CircleBoundary sits under PointBoundary, BufferFenceBoundary and PolygonBoundary under
 * FenceBoundary, and WindowBoundary under PolygonBoundary. The buffer and closed polyline
 * boundaries sit under PolylineBoundary. Every class reads the same wrapped address as its own
 * native type through a GetImpObj that hides its parent's, and the Wrapper attribute names that
 * native type. Instances come from internal pointer constructors or from static Create methods
 * that call the parameterless constructors.
 */
using System.Diagnostics.CodeAnalysis;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Query
{
    /// <summary>
    /// A base class from which all location boundaries get derived
    /// </summary>
    [Wrapper("AcMapLocationBoundary")]
    public partial class LocationBoundary :DisposableWrapper, System.ICloneable
    { 
        /// <summary>
        /// Subclasses hide this method with new, so the pointer type a caller gets depends on the
        /// static type of the reference, not on the runtime type.
        /// </summary>
        unsafe internal AcMapLocationBoundary* GetImpObj()
        {
            return (AcMapLocationBoundary*)this.UnmanagedObject.ToPointer();
        }
        //
        // Constructors
        //
        internal LocationBoundary(System.IntPtr unmanagedObjPtr, bool autoDelete) :
            base(unmanagedObjPtr, autoDelete) 
        {            
        }
    }

    /// <summary>
    /// All boundary class
    /// </summary>
    [Wrapper("AcMapAllBoundary")]
    public sealed partial class AllBoundary : LocationBoundary
    {
        /// <summary>
        /// Casts UnmanagedObject directly instead of going through the base method. The address is
        /// the same either way.
        /// </summary>
        unsafe internal new AcMapAllBoundary* GetImpObj()
        {
            return (AcMapAllBoundary*)this.UnmanagedObject.ToPointer();
        }
        /// <summary>
        /// The pointer and ownership flag go unchanged to DisposableWrapper. Outside callers get
        /// instances through Create or MapUtility instead.
        /// </summary>
        internal AllBoundary(System.IntPtr unmanagedObjPtr, bool autoDelete) :
            base(unmanagedObjPtr, autoDelete) 
        {          
        }

        /// <summary>
        /// Each call returns a new, separately owned wrapper. Nothing is cached.
        /// </summary>
        public static AllBoundary Create()
        {
            return new AllBoundary();
        }
    }

    /// <summary>
    /// Point boundary class
    /// </summary>
    [Wrapper("AcMapPointBoundary")]
    public partial class PointBoundary : LocationBoundary
    {
        /// <summary>
        /// PointBoundary is not sealed, and CircleBoundary hides this method again.
        /// </summary>
        unsafe internal new AcMapPointBoundary* GetImpObj()
        {
            return (AcMapPointBoundary*)this.UnmanagedObject.ToPointer();
        }
        internal PointBoundary(System.IntPtr unmanagedObjPtr, bool autoDelete) :
            base(unmanagedObjPtr, autoDelete) 
        {            
        }

        public static PointBoundary Create()
        {
            return new PointBoundary();
        }
    }

    /// <summary>
    /// Circle boundary class
    /// </summary>
    [Wrapper("AcMapCircleBoundary")]
    public sealed partial class CircleBoundary : PointBoundary
    {
        /// <summary>
        /// CircleBoundary is a PointBoundary, so it is accepted wherever a PointBoundary or
        /// LocationBoundary is expected.
        /// </summary>
        unsafe internal new AcMapCircleBoundary* GetImpObj()
        {
            return (AcMapCircleBoundary*)this.UnmanagedObject.ToPointer();
        }
        internal CircleBoundary(System.IntPtr unmanagedObjPtr, bool autoDelete) :
            base(unmanagedObjPtr, autoDelete) 
        {           
        }

        public static CircleBoundary Create()
        {
            return new CircleBoundary();
        }
    }

    /// <summary>
	/// Fence boundary class
	/// </summary>
    [Wrapper("AcMapFenceBoundary")]
    public partial class FenceBoundary : LocationBoundary
    {
        /// <summary>
        /// FenceBoundary has two subclasses, and each casts the same address to its own native
        /// type.
        /// </summary>
        unsafe internal new AcMapFenceBoundary* GetImpObj()
        {
            return (AcMapFenceBoundary*)this.UnmanagedObject.ToPointer();
        }
        internal FenceBoundary(System.IntPtr unmanagedObjPtr, bool autoDelete) :
            base(unmanagedObjPtr, autoDelete) 
        {           
        }

        public static FenceBoundary Create()
        {
            return new FenceBoundary();
        }
    }

    /// <summary>
	/// Buffer fence boundary class
	/// </summary>
    [Wrapper("AcMapBufferFenceBoundary")]
    public sealed partial class BufferFenceBoundary : FenceBoundary
    {
        /// <summary>
        /// Sealed leaf under FenceBoundary. Its GetImpObj hides both FenceBoundary's and
        /// LocationBoundary's.
        /// </summary>
        unsafe internal new AcMapBufferFenceBoundary* GetImpObj()
        {
            return (AcMapBufferFenceBoundary*)this.UnmanagedObject.ToPointer();
        }

        internal BufferFenceBoundary(System.IntPtr unmanagedObjPtr, bool autoDelete) :
            base(unmanagedObjPtr, autoDelete) 
        {           
        }

        public static BufferFenceBoundary Create()
        {
            return new BufferFenceBoundary();
        }
    }

    /// <summary>
	/// Polygon boundary class
	/// </summary>
    [Wrapper("AcMapPolygonBoundary")]
    public partial class PolygonBoundary : FenceBoundary
    {
        /// <summary>
        /// PolygonBoundary is itself a FenceBoundary, so polygon code can be passed where a fence
        /// boundary is expected.
        /// </summary>
        unsafe internal new AcMapPolygonBoundary* GetImpObj()
        {
            return (AcMapPolygonBoundary*)this.UnmanagedObject.ToPointer();
        }

        internal PolygonBoundary(System.IntPtr unmanagedObjPtr, bool autoDelete) :
            base(unmanagedObjPtr, autoDelete) 
        {           
        }

        public static PolygonBoundary Create()
        {
            return new PolygonBoundary();
        }
    }

    /// <summary>
	/// Window boundary class
	/// </summary>
    [Wrapper("AcMapWindowBoundary")]
    public sealed partial class WindowBoundary : PolygonBoundary
    {       
        /// <summary>
        /// WindowBoundary sits under PolygonBoundary and FenceBoundary, so a window can be used
        /// where either is expected.
        /// </summary>
        unsafe internal new AcMapWindowBoundary* GetImpObj()
        {
            return (AcMapWindowBoundary*)this.UnmanagedObject.ToPointer();
        }
        internal WindowBoundary(System.IntPtr unmanagedObjPtr, bool autoDelete) :
            base(unmanagedObjPtr, autoDelete) 
        {           
        }

        public static WindowBoundary Create()
        {
            return new WindowBoundary();
        }
    }

    /// <summary>
	/// Polyline boundary class
	/// </summary>
    [Wrapper("AcMapPolylineBoundary")]
    public partial class PolylineBoundary : LocationBoundary
    {        
        /// <summary>
        /// Base of both polyline leaves. Its own instances come from Create or MapUtility.
        /// </summary>
        unsafe internal new AcMapPolylineBoundary* GetImpObj()
        {
            return (AcMapPolylineBoundary*)this.UnmanagedObject.ToPointer();
        }
        internal PolylineBoundary(System.IntPtr unmanagedObjPtr, bool autoDelete) :
            base(unmanagedObjPtr, autoDelete) 
        {           
        }

        public static PolylineBoundary Create()
        {
            return new PolylineBoundary();
        }
    }

    /// <summary>
	/// Buffer polyline boundary class
	/// </summary>
    [Wrapper("AcMapBufferPolylineBoundary")]
    public sealed partial class BufferPolylineBoundary : PolylineBoundary
    {
        /// <summary>
        /// BufferPolylineBoundary and ClosedPolylineBoundary are siblings, and neither derives from
        /// the other.
        /// </summary>
        unsafe internal new AcMapBufferPolylineBoundary* GetImpObj()
        {
            return (AcMapBufferPolylineBoundary*)this.UnmanagedObject.ToPointer();
        }
        internal BufferPolylineBoundary(System.IntPtr unmanagedObjPtr, bool autoDelete) :
            base(unmanagedObjPtr, autoDelete) 
        {           
        }

        public static BufferPolylineBoundary Create()
        {
            return new BufferPolylineBoundary();
        }
    }

    /// <summary>
	/// ClosedPolyline boundary class
	/// </summary>
    [Wrapper("AcMapClosedPolylineBoundary")]
    public sealed partial class ClosedPolylineBoundary : PolylineBoundary
    {
        unsafe internal new AcMapClosedPolylineBoundary* GetImpObj()
        {
            return (AcMapClosedPolylineBoundary*)this.UnmanagedObject.ToPointer();
        }
        internal ClosedPolylineBoundary(System.IntPtr unmanagedObjPtr, bool autoDelete) :
            base(unmanagedObjPtr, autoDelete) 
        {           
        }

        /// <summary>
        /// Like every Create here, it simply calls the parameterless constructor and hands the new
        /// wrapper to the caller.
        /// </summary>
        public static ClosedPolylineBoundary Create()
        {
            return new ClosedPolylineBoundary();
        }
    }

}
