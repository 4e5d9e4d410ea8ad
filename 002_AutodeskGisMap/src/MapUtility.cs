/*
 * Builds query location boundaries and object data field definitions. Each method constructs and
 * returns a new object, either from the given geometry or with the parameterless constructor.
 * MapUtility keeps no state, so every call gives a separate instance. The boundary types derive
 * from DisposableWrapper, so the caller owns each one it receives.
 */
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map.ObjectData;
using Autodesk.Gis.Map.Query;

namespace Autodesk.Gis.Map
{
    /// <summary>
    /// Factory for location boundaries and object data field definitions.
    /// </summary>
    public sealed class MapUtility
    {
        /// <summary>
        /// Internal constructor: code outside this assembly cannot create a MapUtility directly.
        /// </summary>
        internal MapUtility()
        {
        }

        /// <summary>
        /// Points and width go to the constructor unchanged. Nothing is validated here.
        /// </summary>
        public BufferFenceBoundary NewBufferFenceBoundary(Point3dCollection points, double width)
        {
            return new BufferFenceBoundary(points, width);
        }

        /// <summary>
        /// Each parameterless overload relies on that boundary's default constructor.
        /// </summary>
        public BufferFenceBoundary NewBufferFenceBoundary()
        {
            return new BufferFenceBoundary();
        }

        public BufferPolylineBoundary NewBufferPolylineBoundary(PolylineVertexCollection vertex, Vector3d normal, bool isClosed, double width)
        {
            return new BufferPolylineBoundary(vertex, normal, isClosed, width);
        }

        public BufferPolylineBoundary NewBufferPolylineBoundary()
        {
            return new BufferPolylineBoundary();
        }

        public CircleBoundary NewCircleBoundary(Point3d center, double radius)
        {
            return new CircleBoundary(center, radius);
        }

        public CircleBoundary NewCircleBoundary()
        {
            return new CircleBoundary();
        }

        public ClosedPolylineBoundary NewClosedPolylineBoundary(PolylineVertexCollection vertex, Vector3d normal)
        {
            return new ClosedPolylineBoundary(vertex, normal);
        }

        public ClosedPolylineBoundary NewClosedPolylineBoundary()
        {
            return new ClosedPolylineBoundary();
        }

        public FenceBoundary NewFenceBoundary(Point3dCollection points)
        {
            return new FenceBoundary(points);
        }

        public FenceBoundary NewFenceBoundary()
        {
            return new FenceBoundary();
        }

        /// <summary>
        /// AllBoundary has only a parameterless form because it takes no geometry.
        /// </summary>
        public AllBoundary NewAllBoundary()
        {
            return new AllBoundary();
        }

        public WindowBoundary NewWindowBoundary(Point3d point1, Point3d point2)
        {
            return new WindowBoundary(point1, point2);
        }

        public WindowBoundary NewWindowBoundary()
        {
            return new WindowBoundary();
        }

        public PolygonBoundary NewPolygonBoundary(Point3dCollection points)
        {
            return new PolygonBoundary(points);
        }

        public PolygonBoundary NewPolygonBoundary()
        {
            return new PolygonBoundary();
        }

        public PolylineBoundary NewPolylineBoundary(PolylineVertexCollection vertex, Vector3d normal, bool isClosed)
        {
            return new PolylineBoundary(vertex, normal, isClosed);
        }

        public PolylineBoundary NewPolylineBoundary()
        {
            return new PolylineBoundary();
        }

        /// <summary>
        /// The only product that is not a boundary. A new FieldDefinitions is returned on each
        /// call.
        /// </summary>
        public FieldDefinitions NewODFieldDefinitions()
        {
            return new FieldDefinitions();
        }
    }
}
