/*
 * Wraps native network-analysis parameter objects and a topology source for managed callers.
 * NetAnalysisParameters is the common base, and TraceParameters and FloodParameters derive from
 * it. Each of the two hides GetImpObj to reinterpret the same DisposableWrapper handle as its own
 * native type. All three are built only through internal constructors, which pass the pointer and
 * ownership flag up the chain. TopologySource compares by value on its Source string, and its ==
 * and != operators are built on Equals and handle null on either side.
 */
using System;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.Gis.Map.Utilities;
using Autodesk.Gis.Map.Extensibility;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map;
using Autodesk.Gis.Map.Topology;
using Autodesk.Gis.Map.Constants;

namespace Autodesk.Gis.Map.Topology
{
    /// <summary>
    ///  To capture trace weights and restrictions. They are used in tracing functions.
    /// </summary>
    [Wrapper("AcMapNetAnalysisParameters")]
    public class NetAnalysisParameters: DisposableWrapper
    {
        internal unsafe AcMapNetAnalysisParameters* GetImpObj()
        {
            IntPtr o;

            o = UnmanagedObject;
            try
            {
                
                return (AcMapNetAnalysisParameters*) o.ToPointer();
            }
            finally
            {
                // Ensures the wrapper cannot be finalized, which would free the native object,
                // before the pointer has been returned.
                GC.KeepAlive(this);
            }
        }
    
        internal NetAnalysisParameters(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete) :
            base(unmanagedObjPtr, autoDelete)
        {

        }
    }
    
    /// <summary>
    ///  To capture trace weights and restrictions. They are used in tracing functions.
    /// </summary>
    [Wrapper("AcMapTraceParameters")]
    public sealed partial class TraceParameters: NetAnalysisParameters
    {
            
        /// <summary>
        /// Hides the base GetImpObj, so trace-specific code gets the trace-typed pointer while the
        /// handle stays shared with the base.
        /// </summary>
        internal unsafe new AcMapTraceParameters* GetImpObj()
        {
            IntPtr o;
            
            o = UnmanagedObject;
            try
            {
                
                return (AcMapTraceParameters*) o.ToPointer();
            }
            finally
            {
                GC.KeepAlive(this);
            }
            
        }
    
        internal TraceParameters(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete) :
            base(unmanagedObjPtr, autoDelete)
        {
        }
    }
    
    /// <summary>
    /// To capture trace weights and restrictions. They are used in tracing functions.
    /// </summary>
    [Wrapper("AcMapFloodParameters")]
    public sealed partial class FloodParameters: NetAnalysisParameters
    {
        internal unsafe new AcMapFloodParameters* GetImpObj()
        {
            IntPtr o;
            
            o = UnmanagedObject;
            try
            {
                
                return (AcMapFloodParameters*) o.ToPointer();
            }
            finally
            {
                GC.KeepAlive(this);
            }
        }
    
        internal FloodParameters(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete) :
            base(unmanagedObjPtr, autoDelete)
        {
        }
    }
 
    /// <summary>
    /// Provides the name of the temporary data source.
    /// </summary>
    [Wrapper("AcMapTopologySource")]
    public partial class TopologySource {
        private NativeTopologySourceData unmgdData;

        /// <summary>
        /// Lets internal code turn a native topology-source pointer straight into a managed
        /// wrapper. Each conversion creates a new instance, so two conversions of the same pointer
        /// are distinct objects that compare equal only through Equals or ==.
        /// </summary>
        internal static unsafe
        TopologySource
        op_Implicit(AcMapTopologySource* value) {
            return new TopologySource(value);
        }
    
        /// <summary>
        /// Determines whether the given object is a topology source with the same source.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public override bool Equals(object @object) {
            bool functionReturnValue = default(bool);
            // A null argument, or one that is not a TopologySource, fails the as-cast and yields
            // false.
            TopologySource other = @object as TopologySource;
            if ((object)other == null)
                return false;
            string otherSource = other.Source;
            // Compares with string equality, which is ordinal: two sources whose Source is null
            // are equal, and a difference only in letter case makes them unequal.
            functionReturnValue = Source==otherSource;
            GC.KeepAlive(this);
            return functionReturnValue;
        }
    
        /// <summary>
        /// Determines whether two topology sources differ.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public static bool operator !=(TopologySource left, TopologySource right) {
            bool functionReturnValue = default(bool);
            // If both sides are null they are not different; a null left with a non-null right is
            // different. With a non-null left, Equals returns false for a null right, so != gives
            // true.
            if ((object)left == null)
                return (object)right != null;
            functionReturnValue = (left.Equals(right))==false;
            return functionReturnValue;
        }
    
        /// <summary>
        /// Determines whether two topology sources are equal.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public static bool operator ==(TopologySource left, TopologySource right) {
            bool functionReturnValue = default(bool);
            // Mirrors !=: null equals only null, so (null == null) is true and (null == source) is
            // false. Otherwise Equals decides.
            if ((object)left == null)
                return (object)right == null;
            functionReturnValue = left.Equals(right)!=false;
            return functionReturnValue;
        }
    }
}
