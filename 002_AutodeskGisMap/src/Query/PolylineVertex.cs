using System;
using Autodesk.AutoCAD.Geometry;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Query
{
    /// <summary>
    /// This structure holds values of a vertex of a polyline
    /// and is used to create a polyline out of a set of points.
    /// </summary>
    [Wrapper("AcMapPolylineVertex")]
    public partial class PolylineVertex
    {
        /// <summary>
        /// Vertex data is kept by value in a native-layout struct.
        /// </summary>
        private NativePolylineVertex unmgdData;

        /// <summary>
        /// Both operators compare through Equals; null operands compare equal only to null.
        /// </summary>
        public static bool operator !=(PolylineVertex left, PolylineVertex right)
        { 
            return !object.Equals(left, right); 
        }
        
        public static bool operator ==(PolylineVertex left, PolylineVertex right)
        { 
            return object.Equals(left, right); 
        }

        internal static unsafe PolylineVertex FromNative(AcMapPolylineVertex* value)
        {
            return new PolylineVertex(value);
        }
    }
}
