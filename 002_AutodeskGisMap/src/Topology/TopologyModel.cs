using System;
using System.Collections;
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
    /// Represents a topological dataset.
    /// </summary>
    [Wrapper("AcMapTopology")]
    public sealed partial class TopologyModel: DisposableWrapper
    {
        /// <summary>
        /// These native storage pointers are cleared on Dispose(true) and destroyed on the
        /// finalizer path. Nothing shown here assigns them.
        /// </summary>
        private unsafe NativePolygonStorage* m_Polygon;
        private unsafe NativeFullEdgeStorage* m_FullEdge;
        private unsafe NativeHalfEdgeStorage* m_HalfEdge;
        private unsafe NativeNodeStorage* m_Node;
        /// <summary>
        /// Holds the collections returned by GetPolygons, GetFullEdges and GetNodes, so that
        /// disposing the topology also disposes them.
        /// </summary>
        private ArrayList m_aDisposed;
        internal unsafe AcMapTopology* GetImpObj()
        {
            IntPtr o;
            
            o = UnmanagedObject;
            try
            {
                
                return (AcMapTopology*) o.ToPointer();
            }
            finally
            {
                GC.KeepAlive(this);
            }
            
        }
        /// <summary>
        /// Every Create overload passes the ObjectIdCollections' native arrays straight through. A
        /// null collection throws NullReferenceException when its UnmanagedObject is read. A
        /// failing native result is turned into an exception by CheckMapError.
        /// </summary>
        internal unsafe void Create(ObjectIdCollection edges, ObjectIdCollection node, ObjectIdCollection pCentroids, TopologyTypes nType, CreateOptions nCreateOptions, double tolerance)
        {
            IntPtr temp0 = pCentroids.UnmanagedObject;
            IntPtr  temp1 = node.UnmanagedObject;
            IntPtr  temp2 = edges.UnmanagedObject;
            int temp3 = (int) nType;
            int temp4 = (int) nCreateOptions;
            double temp5 = (double) tolerance;
        
            Interop.CheckMapError((int) Module1.TopologyCreate((AcMapTopology*) GetImpObj(), (NativeObjectIdArray*) temp2.ToPointer(), (NativeObjectIdArray*) temp1.ToPointer(), (NativeObjectIdArray*) temp0.ToPointer(), temp3, temp4, temp5));
            GC.KeepAlive(edges);
            GC.KeepAlive(node);
            GC.KeepAlive(pCentroids);
            GC.KeepAlive(this);
        }
        
        internal unsafe void Create(ObjectIdCollection edges, ObjectIdCollection node, ObjectIdCollection pCentroids, TopologyTypes nType, CreateOptions nCreateOptions)
        {
            IntPtr temp0 = pCentroids.UnmanagedObject;
            IntPtr  temp1 = node.UnmanagedObject;
            IntPtr  temp2 = edges.UnmanagedObject;
            int temp3 = (int) nType;
            int temp4 = (int) nCreateOptions;
            // When the caller gives no tolerance, 0.01 is used.
            double temp5 = (double) 0.01;
        
            Interop.CheckMapError((int) Module1.TopologyCreate((AcMapTopology*) GetImpObj(), (NativeObjectIdArray*) temp2.ToPointer(), (NativeObjectIdArray*) temp1.ToPointer(), (NativeObjectIdArray*) temp0.ToPointer(), temp3, temp4, temp5));
            GC.KeepAlive(edges);
            GC.KeepAlive(node);
            GC.KeepAlive(pCentroids);
            GC.KeepAlive(this);
        }
        
        internal unsafe void Create(ObjectIdCollection edges, ObjectIdCollection node, ObjectIdCollection pCentroids, TopologyTypes nType)
        {
            IntPtr temp0 = pCentroids.UnmanagedObject;
            IntPtr  temp1 = node.UnmanagedObject;
            IntPtr  temp2 = edges.UnmanagedObject;
            int temp3 = (int) nType;
            // When the caller gives no create options, the fixed value 11 is passed.
            int temp4 = (int) 11;
            double temp5 = (double) 0.01;
        
            Interop.CheckMapError((int) Module1.TopologyCreate((AcMapTopology*) GetImpObj(), (NativeObjectIdArray*) temp2.ToPointer(), (NativeObjectIdArray*) temp1.ToPointer(), (NativeObjectIdArray*) temp0.ToPointer(), temp3, temp4, temp5));
            GC.KeepAlive(edges);
            GC.KeepAlive(node);
            GC.KeepAlive(pCentroids);
            GC.KeepAlive(this);
        }
        /// <summary>
        /// This overload passes all geometry as one collection instead of separate edge, node and
        /// centroid arrays.
        /// </summary>
        internal unsafe void Create(ObjectIdCollection geometryCollection, TopologyTypes nType, CreateOptions nCreateOptions, double tolerance)
        {
            IntPtr temp0 = geometryCollection.UnmanagedObject;
            int temp1 = (int) nType;
            int temp2 = (int) nCreateOptions;
            double temp3 = (double) tolerance;

        
            Interop.CheckMapError((int) Module1.TopologyCreate((AcMapTopology*) GetImpObj(), (NativeObjectIdArray*)  temp0.ToPointer(), temp1, temp2, temp3));
            GC.KeepAlive(geometryCollection);
            GC.KeepAlive(this);
        }
        internal unsafe void Create(ObjectIdCollection geometryCollection, TopologyTypes nType, CreateOptions nCreateOptions)
        {
            IntPtr temp0 = geometryCollection.UnmanagedObject;
            int temp1 = (int) nType;
            int temp2 = (int) nCreateOptions;
            double temp3 = (double) 0.01;

        
            Interop.CheckMapError((int) Module1.TopologyCreate((AcMapTopology*) GetImpObj(), (NativeObjectIdArray*)  temp0.ToPointer(), temp1, temp2, temp3));
            GC.KeepAlive(geometryCollection);
            GC.KeepAlive(this);
        }
        internal unsafe void Create(ObjectIdCollection geometryCollection, TopologyTypes nType)
        {
            IntPtr temp0 = geometryCollection.UnmanagedObject;
            int temp1 = (int) nType;
            int temp2 = (int) 11;
            double temp3 = (double) 0.01;

        
            Interop.CheckMapError((int) Module1.TopologyCreate((AcMapTopology*) GetImpObj(), (NativeObjectIdArray*)  temp0.ToPointer(), temp1, temp2, temp3));
            GC.KeepAlive(geometryCollection);
            GC.KeepAlive(this);
        }
        
        /// <summary>
        /// Gets the name of the topology.
        /// </summary>
        public unsafe string Name
        {
            
            get
            {
                string functionReturnValue = default(string);
                AcMapTopology* temp0 = GetImpObj();
                // Copies the native string into a managed string, so the result stays valid after
                // the topology closes.
                functionReturnValue = new string(Module1.TopologyGetName((AcMapTopology*) temp0));
                GC.KeepAlive(this);
                return functionReturnValue;
            }

        }
        
        /// <summary>
        /// Gets the description of the topology.
        /// </summary>
        public unsafe string Description
        {
            
            get
            {
                string functionReturnValue = default(string);
                AcMapTopology* temp0 = GetImpObj();
                functionReturnValue = new string(Module1.TopologyGetDescription((AcMapTopology*) temp0));
                GC.KeepAlive(this);
                return functionReturnValue;
            }

        }
        
        /// <summary>
        /// Gets the status of the topology. 
        /// </summary>
        public unsafe Status Status
        {
            
            get
            {
                Status functionReturnValue = default(Status);

                    AcMapTopology* temp0 = GetImpObj();
                    functionReturnValue = (Autodesk.Gis.Map.Topology.Status) Module1.TopologyGetStatus((AcMapTopology*) temp0);

                GC.KeepAlive(this);
                return functionReturnValue;
            }

        }
        /// <summary>
        /// Opens a topological dataset.
        /// </summary>
        /// <param name="mode">
        /// Specifies the open mode.
        /// </param>
        /// <param name="createObjects">
        /// <para>Specifies whether to construct sub objects of the topology object after
        /// it is opened.</para>
        /// </param>
        /// <param name="selectObjectsForSaveBack">
        /// True indicates the topology's associated objects will be selected for saveback
        /// when the topology is saved.
        /// </param>
        /// <returns>
        /// The error code of the open operation.
        /// </returns>
        public unsafe int Open(OpenMode mode, [MarshalAs(UnmanagedType.U1)] bool createObjects, [MarshalAs(UnmanagedType.U1)] bool selectObjectsForSaveBack)
        {
            // Unlike Open(OpenMode), this overload returns the native error code without throwing,
            // so callers must check the result themselves.
            int functionReturnValue = default(int);
            bool temp2 =  selectObjectsForSaveBack;
            bool temp1 =  createObjects;
            int temp0 = (int) mode;

                AcMapTopology* temp3 = GetImpObj();
                // The last native argument is always null here.
                functionReturnValue = (int) Module1.TopologyOpen((AcMapTopology*) temp3, (AcMapTopology.EOpenMode) temp0, temp1, temp2, null);

            GC.KeepAlive(this);
            return functionReturnValue;
        }
        
        public unsafe void Open(OpenMode mode)
        {
            int temp0 = (int) mode;
            

            // This overload throws through CheckMapError when the native open fails.
            Interop.CheckMapError((int) Module1.TopologyOpen((AcMapTopology*) GetImpObj(), (AcMapTopology.EOpenMode) temp0));
            GC.KeepAlive(this);
        }

        /// <summary>
        /// Closes the topology.
        /// </summary>
        public unsafe void Close()
        {
            

            Interop.CheckMapError((int) Module1.TopologyClose((AcMapTopology*) GetImpObj()));
            GC.KeepAlive(this);
        }
        
        /// <summary>
        /// Sets the global node creation settings.
        /// </summary>
        /// <param name="nodeCreationSettings">
        /// Pointer to the node creation settings.
        /// </param>
        public unsafe void SetNodeCreationSettings(PointCreationSettings nodeCreationSettings)
        {
            AcMapPointCreationSettings* temp0 = nodeCreationSettings.GetImpObj();
            
        
            Interop.CheckMapError((int) Module1.TopologySetNodeCreationSettings((AcMapTopology*) GetImpObj(), temp0));
            GC.KeepAlive(this);
        }
        
        /// <summary>
        /// Sets the global edge creation settings.
        /// </summary>
        /// <param name="edgeCreationSettings">
        /// Pointer to the edge creation settings.
        /// </param>
        public unsafe void SetEdgeCreationSettings(EntityCreationSettings edgeCreationSettings)
        {
            AcMapEntityCreationSettings* temp0 = edgeCreationSettings.GetImpObj();
            
        
            Interop.CheckMapError((int) Module1.TopologySetEdgeCreationSettings((AcMapTopology*) GetImpObj(), temp0));
            GC.KeepAlive(this);
        }
        
        /// <summary>
        /// Sets the global centroid creation settings.
        /// </summary>
        /// <param name="centroidCreationSettings">
        /// Pointer to the centroid creation settings.
        /// </param>
        public unsafe void SetCentroidCreationSettings(PointCreationSettings centroidCreationSettings)
        {
            AcMapPointCreationSettings* temp0 = centroidCreationSettings.GetImpObj();
            
        
            Interop.CheckMapError((int) Module1.TopologySetCentroidCreationSettings((AcMapTopology*) GetImpObj(), temp0));
            GC.KeepAlive(this);
        }
        
        /// <summary>
        /// Gets marker styles for the topology.
        /// </summary>
        public unsafe MarkerStyles MarkerStyles
        {
            
            get
            {
                MarkerStyles functionReturnValue = default(MarkerStyles);

                    AcMapTopology* temp0 = GetImpObj();
                    // The wrapper is built with autoDelete false, so the topology keeps ownership
                    // of the marker styles. The returned object must not outlive it.
                    functionReturnValue = new MarkerStyles(new IntPtr((void*) Module1.TopologyGetMarkerStyles((AcMapTopology*) temp0)), false);

                GC.KeepAlive(this);
                return functionReturnValue;
            }

        }
        
        /// <summary>
        /// Gets topology type.
        /// </summary>
        public unsafe TopologyTypes Type
        {
            
            get
            {
                TopologyTypes functionReturnValue = default(TopologyTypes);

                    AcMapTopology* temp0 = GetImpObj();
                    functionReturnValue = (Autodesk.Gis.Map.Topology.TopologyTypes) Module1.TopologyGetType((AcMapTopology*) temp0);

                GC.KeepAlive(this);
                return functionReturnValue;
            }

        }
        
        /// <summary>
        /// Determines whether the topology consists of only Point features.
        /// </summary>
        /// <value>
        /// <para>true if the topolog onlyconsists of points,False otherwise. </para>
        /// </value>
        public unsafe bool IsPointType
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool functionReturnValue = default(bool);
                AcMapTopology* temp0 = GetImpObj();
                functionReturnValue = Module1.TopologyIsPoint((AcMapTopology*) temp0);
                GC.KeepAlive(this);
                return functionReturnValue;
            }

        }
        
        /// <summary>
        /// Determines whether the topology consists of only Linear features.
        /// </summary>
        /// <value>
        /// <para>True if the topolog only consists of linear features,False otherwise. </para>
        /// </value>
        public unsafe bool IsLinearType
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool functionReturnValue = default(bool);
                AcMapTopology* temp0 = GetImpObj();
                functionReturnValue = Module1.TopologyIsLinear((AcMapTopology*) temp0);
                GC.KeepAlive(this);
                return functionReturnValue;
            }

        }
        
        /// <summary>
        /// Determines whether the topology consists of only Polygon features.
        /// </summary>
        /// <value>
        /// <para>True if the topolog only consistsof polygons,False otherwise. </para>
        /// </value>
        public unsafe bool IsPolygonType
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool functionReturnValue = default(bool);
                AcMapTopology* temp0 = GetImpObj();
                functionReturnValue = Module1.TopologyIsPolygon((AcMapTopology*) temp0);
                GC.KeepAlive(this);
                return functionReturnValue;
            }

        }
        
        /// <summary>
        /// Determines whether the topology is logical.
        /// </summary>
        /// <value>
        /// <para>True if the topollogy is a logical topology, False otherwise. </para>
        /// </value>
        public unsafe bool IsLogicalType
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool functionReturnValue = default(bool);
                AcMapTopology* temp0 = GetImpObj();
                functionReturnValue = Module1.TopologyIsLogical((AcMapTopology*) temp0);
                GC.KeepAlive(this);
                return functionReturnValue;
            }

        }
        
        /// <summary>
        /// Determines whether the topology is fixed
        /// </summary>
        /// <value>
        /// <para>True if the topology is a fixed topology, False otherwise.</para>
        /// </value>
        public unsafe bool IsFixedType
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool functionReturnValue = default(bool);
                AcMapTopology* temp0 = GetImpObj();
                functionReturnValue = Module1.TopologyIsFixed((AcMapTopology*) temp0);
                GC.KeepAlive(this);
                return functionReturnValue;
            }

        }

        /// <summary>
        /// Determines whether the topology is complete
        /// </summary>
        /// <value>
        /// <para>True if the topology is complete, False otherwise.</para>
        /// </value>
        public unsafe bool IsComplete
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool functionReturnValue = default(bool);
                AcMapTopology* temp0 = GetImpObj();
                functionReturnValue = Module1.TopologyIsComplete((AcMapTopology*) temp0);
                GC.KeepAlive(this);
                return functionReturnValue;
            }

        }
        
        /// <summary>
        /// Determines whether the topology needs to be refreshed.
        /// </summary>
        /// <value>
        /// <para>True if the topology needs to be refreshed, False otherwise.</para>
        /// </value>
        public unsafe bool NeedsRefresh
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool functionReturnValue = default(bool);
                AcMapTopology* temp0 = GetImpObj();
                functionReturnValue = Module1.TopologyNeedsRefresh((AcMapTopology*) temp0);
                GC.KeepAlive(this);
                return functionReturnValue;
            }

        }
        /// <summary>
        /// Refreshes the topology
        /// </summary>
        public unsafe void Refresh()
        {
            

            Interop.CheckMapError((int) Module1.TopologyRefresh((AcMapTopology*) GetImpObj()));
            GC.KeepAlive(this);
        }
        
        /// <summary>
        /// Gets the entities of the topology.
        /// </summary>
        /// <returns>
        /// ObjectIdCollection containing the entities of the topology.
        /// </returns>
        public unsafe ObjectIdCollection GetEntityIds()
        {
            // A fresh collection is created for every call and filled by the native side. The
            // caller owns it.
            ObjectIdCollection entityIds = new ObjectIdCollection();
            AcMapTopology* temp0 = GetImpObj();
            IntPtr temp1 = entityIds.UnmanagedObject;

        
            Interop.CheckMapError((int) Module1.TopologyGetEntityIds((AcMapTopology*) temp0, (NativeObjectIdArray*)  temp1.ToPointer()));
            GC.KeepAlive(this);
            return entityIds;
        }
        
        /// <summary>
        /// Sets a color for displaying topology geometry.
        /// </summary>
        /// <param name="color">
        /// The color index for displaying topology geometry.
        /// </param>
        public unsafe void ShowGeometry(int color)
        {
            

            Interop.CheckMapError((int) Module1.TopologyShowGeometry((AcMapTopology*) GetImpObj(), (int) color));
            GC.KeepAlive(this);
        }
        
        /// <summary>
        /// Gets polygon collection of the topology.
        /// </summary>
        public unsafe PolygonCollection GetPolygons()
        {
            // The new collection is registered in m_aDisposed, so it is disposed together with
            // this topology. Do not use it after the topology is disposed.
            PolygonCollection m_PolygonCollection = new PolygonCollection();
            

            // If CheckMapError throws, the collection is never registered and stays with the
            // caller's garbage collection.
            Interop.CheckMapError((int) Module1.TopologyGetPolygons((AcMapTopology*) GetImpObj(), (NativePolygonArray*) m_PolygonCollection.GetImpObj()));
            m_aDisposed.Add(m_PolygonCollection);
            GC.KeepAlive(this);
            return m_PolygonCollection;
        }
        
        /// <summary>
        /// Gets fulledge collection of the topology.
        /// </summary>
        public unsafe FullEdgeCollection GetFullEdges()
        {
            FullEdgeCollection m_FullEdgeCollection = new FullEdgeCollection();
            

            Interop.CheckMapError((int) Module1.TopologyGetFullEdges((AcMapTopology*) GetImpObj(), (NativeFullEdgeArray*) m_FullEdgeCollection.GetImpObj()));
            m_aDisposed.Add(m_FullEdgeCollection);
            GC.KeepAlive(this);
            return m_FullEdgeCollection;
        }
        /// <summary>
        /// Gets the node collection of the topology.
        /// </summary>
        public unsafe NodeCollection GetNodes()
        {
            NodeCollection node = new NodeCollection();
            

            Interop.CheckMapError((int) Module1.TopologyGetNodes((AcMapTopology*) GetImpObj(), (NativeNodeArray*) node.GetImpObj()));
            m_aDisposed.Add(node);
            GC.KeepAlive(this);
            return node;
        }
        /// <summary>
        /// Deletes a Node.
        /// </summary>
        /// <param name="node">Node object</param>
        public unsafe void DeleteNode(Node node)
        {
            AcMapTopoNode* temp0 = node.GetImpObj();
            
        
            Interop.CheckMapError((int) Module1.TopologyDeleteNode((AcMapTopology*) GetImpObj(), temp0));
            GC.KeepAlive(this);
        }
        
        /// <summary>
        /// Deletes by numeric id instead of through a Node wrapper, using a separate native
        /// overload.
        /// </summary>
        public unsafe void DeleteNode(int nodeId)
        {
            int temp0 = (int) nodeId;
            

            Interop.CheckMapError((int) Module1.TopologyDeleteNode((AcMapTopology*) GetImpObj(), (int) temp0));
            GC.KeepAlive(this);
        }
        
        /// <summary>
        /// Deletes an Edge.
        /// </summary>
        /// <param name="edgeId">
        /// The unique identifier identifying the edge.
        /// </param>
        public unsafe void DeleteEdge(int edgeId)
        {
            int temp0 = (int) edgeId;
            

            Interop.CheckMapError((int) Module1.TopologyDeleteEdge((AcMapTopology*) GetImpObj(), (int) temp0));
            GC.KeepAlive(this);
        }
        
        /// <summary>
        /// Creates new polygons
        /// </summary>
        /// <param name="edgeIds">
        /// Object ID collection of newly formed edges that enclose the new area(s).
        /// </param>
        public unsafe void AddPolygons(ObjectIdCollection edgeIds)
        {
            IntPtr temp0 = edgeIds.UnmanagedObject;
            
        
            Interop.CheckMapError((int) Module1.TopologyAddPolygons((AcMapTopology*) GetImpObj(), (NativeObjectIdArray*)  temp0.ToPointer()));
            GC.KeepAlive(edgeIds);
            GC.KeepAlive(this);
        }
        
        /// <summary>
        /// Merges polygons
        /// </summary>
        /// <param name="polygon1">
        /// The first polygon.
        /// </param>
        /// <param name="ploygon2">
        /// The second polygon.
        /// </param>
        public unsafe void MergePolygons(Polygon polygon1, Polygon ploygon2)
        {
            // Arguments are read in reverse order, but they are passed to the native call as
            // polygon1 and then ploygon2.
            AcMapTopoPolygon* temp0 = ploygon2.GetImpObj();
            AcMapTopoPolygon*  temp1 = polygon1.GetImpObj();
            
            
        
            Interop.CheckMapError((int) Module1.TopologyMergePolygons((AcMapTopology*) GetImpObj(), temp1, temp0));
            GC.KeepAlive(this);
        }
        
        /// <summary>
        /// Merges polygons
        /// </summary>
        /// <param name="polygonID1">
        /// The first polygon.
        /// </param>
        /// <param name="polygonID2">
        /// The second polygon.
        /// </param>
        public unsafe void MergePolygons(int polygonID1, int polygonID2)
        {
            int temp0 = (int) polygonID2;
            int temp1 = (int) polygonID1;
            

            Interop.CheckMapError((int) Module1.TopologyMergePolygons((AcMapTopology*) GetImpObj(), (int) temp1, (int) temp0));
            GC.KeepAlive(this);
        }
        public unsafe void MergePolygons(PolygonCollection polygons)
        {
            NativePolygonArray* temp0 = polygons.GetImpObj();
            
            
        
            Interop.CheckMapError((int) Module1.TopologyMergePolygons((AcMapTopology*) GetImpObj(), temp0));
            GC.KeepAlive(this);
        }
        
        public unsafe void MergePolygons(LongCollection polygonIDs)
        {
            NativeLongList* temp0 = polygonIDs.GetImpObj();
            
            
        
            Interop.CheckMapError((int) Module1.TopologyMergePolygons((AcMapTopology*) GetImpObj(), temp0));
            GC.KeepAlive(this);
        }
        
        /// <summary>
        /// Deletes a polygon.
        /// </summary>
        /// <param name="polygon">
        /// The polygon to delete.
        /// </param>
        public unsafe void DeletePolygon(Polygon polygon)
        {
            AcMapTopoPolygon* temp0 = polygon.GetImpObj();
            
        
            Interop.CheckMapError((int) Module1.TopologyDeletePolygon((AcMapTopology*) GetImpObj(), temp0));
            GC.KeepAlive(this);
        }
        
        /// <summary>
        /// Deletes a polygon.
        /// </summary>
        /// <param name="polygonId">
        /// ID of Polygon to be deleted.
        /// </param>
        
        public unsafe void DeletePolygon(int polygonId)
        {
            int temp0 = (int) polygonId;
            

            Interop.CheckMapError((int) Module1.TopologyDeletePolygon((AcMapTopology*) GetImpObj(), (int) temp0));
            GC.KeepAlive(this);
        }
        
        /// <summary>
        /// The result collection is created before the native call. If the trace fails,
        /// CheckMapError throws and the partly filled collection is abandoned.
        /// </summary>
        public unsafe ElementCollection TraceFlood(Node startNode, FloodParameters parameters)
        {
            ElementCollection elementIds = new ElementCollection();
            NativeElementArray* temp0 = elementIds.GetImpObj();
            AcMapTopoNode*  temp1 = startNode.GetImpObj();
            AcMapFloodParameters*  temp2 = parameters.GetImpObj();
            
            
            
        
            Interop.CheckMapError((int) Module1.TopologyTraceFlood((AcMapTopology*) GetImpObj(), temp0, temp1, temp2));
            GC.KeepAlive(this);
            return elementIds;
        }
        
        public unsafe ElementCollection TraceLeastCostPath(Node startNode, Node endNode, TraceParameters parameters)
        {
            ElementCollection elementIds = new ElementCollection();
            NativeElementArray* temp0 = elementIds.GetImpObj();
            AcMapTopoNode*  temp1 = endNode.GetImpObj();
            AcMapTopoNode*  temp2 = startNode.GetImpObj();
            AcMapTraceParameters*  temp3 = parameters.GetImpObj();
            
            
            
        
            // The native call takes the start node before the end node, even though the locals
            // were read end first.
            Interop.CheckMapError((int) Module1.TopologyTraceLeastCostPath((AcMapTopology*) GetImpObj(), temp0, temp2, temp1, temp3));
            GC.KeepAlive(this);
            return elementIds;
        }
        
        /// <summary>
        /// The intermediate nodes are passed as a native node array. Any ordering rule for them is
        /// applied on the native side.
        /// </summary>
        public unsafe ElementCollection TraceBestPath(Node startNode, Node endNode, NodeCollection intermediates, TraceParameters parameters)
        {
            ElementCollection elementIds = new ElementCollection();
            NativeElementArray* temp0 = elementIds.GetImpObj();
            AcMapTopoNode*  temp1 = endNode.GetImpObj();
            AcMapTopoNode*  temp2 = startNode.GetImpObj();
            NativeNodeArray*  temp3 = intermediates.GetImpObj();
            AcMapTraceParameters*  temp4 = parameters.GetImpObj();
            
            
            
            
        
            Interop.CheckMapError((int) Module1.TopologyTraceBestPath((AcMapTopology*) GetImpObj(), temp0, temp2, temp1, temp3, temp4));
            GC.KeepAlive(this);
            return elementIds;
        }
        /// <summary>
        /// Intersects overlays with this topology(sourceTopology).   
        /// </summary>
        /// <param name="overlayTopology">The overlay topology doing the overlaying.</param>
        /// <param name="topologyName">Name of the overlay results topology.</param>
        /// <param name="topologyDescription">Description of the overlay results topology.</param>
        /// <param name="resultDataTable">The table to hold the overly result attributes</param>
        /// <param name="sourceData">Source data information for specifiying which columns to check when overlaying.</param>
        
        public void Intersect(TopologyModel overlayTopology, string topologyName, string topologyDescription, ObjectDataTable resultDataTable, OverlayDataCollection sourceData)
        {
            // A null OverlayDataCollection is passed for the overlay-side data. The same applies
            // to every shorter overlay overload below.
            Intersect(overlayTopology, topologyName, topologyDescription, resultDataTable, sourceData, (OverlayDataCollection) null);
        }
        /// <summary>
        /// Intersects overlays with this topology(sourceTopology).
        /// </summary>
        /// <param name="overlayTopology">The overlay topology doing the overlaying.</param>
        /// <param name="topologyName">Name of the overlay results topology.</param>
        /// <param name="topologyDescription">Description of the overlay results topology.</param>
        /// <param name="resultDataTable">The table to hold the overly result attributes</param>
        public void Intersect(TopologyModel overlayTopology, string topologyName, string topologyDescription, ObjectDataTable resultDataTable)
        {
            // With no source data supplied, both overlay data arguments are null.
            Intersect(overlayTopology, topologyName, topologyDescription, resultDataTable, (OverlayDataCollection) null, (OverlayDataCollection) null);
        }
        /// <summary>
        /// Unions overlays with this topology(sourceTopology)
        /// </summary>
        /// <param name="overlayTopology">The overlay topology doing the overlaying.</param>
        /// <param name="topologyName">Name of the overlay results topology.</param>
        /// <param name="topologyDescription">Description of the overlay results topology.</param>
        /// <param name="resultDataTable">The table to hold the overly result attributes</param>
        /// <param name="sourceData">Source data information about which source tables or feature classes where used in the overlay.</param>
         public void Union(TopologyModel overlayTopology, string topologyName, string topologyDescription, ObjectDataTable resultDataTable, OverlayDataCollection sourceData)
         {
             Union(overlayTopology, topologyName, topologyDescription, resultDataTable, sourceData, (OverlayDataCollection) null);
         }
         /// <summary>
         /// Unions overlays with this topology(sourceTopology)
         /// </summary>
         /// <param name="overlayTopology">The overlay topology doing the overlaying.</param>
         /// <param name="topologyName">Name of the overlay results topology.</param>
         /// <param name="topologyDescription">Description of the overlay results topology.</param>
         /// <param name="resultDataTable">The table to hold the overly result attributes</param>
        public void Union(TopologyModel overlayTopology, string topologyName, string topologyDescription, ObjectDataTable resultDataTable)
        {
            Union(overlayTopology, topologyName, topologyDescription, resultDataTable, (OverlayDataCollection) null, (OverlayDataCollection) null);
        }
        /// <summary>
        /// Identities overlays with this topology(sourceTopology).
        /// </summary>
        /// <param name="overlayTopology">The overlay topology doing the overlaying.</param>
        /// <param name="topologyName">Name of the overlay results topology.</param>
        /// <param name="topologyDescription">Description of the overlay results topology.</param>
        /// <param name="resultDataTable">The table to hold the overly result attributes</param>
        /// <param name="sourceData">UserData pointer for writing the table and field properties of overlay results.</param>

        public void Identity(TopologyModel overlayTopology, string topologyName, string topologyDescription, ObjectDataTable resultDataTable, OverlayDataCollection sourceData)
        {
            Identity(overlayTopology, topologyName, topologyDescription, resultDataTable, sourceData, (OverlayDataCollection) null);
        }
        /// <summary>
        /// Identities overlays with this topology(sourceTopology).
        /// </summary>
        /// <param name="overlayTopology">The overlay topology doing the overlaying.</param>
        /// <param name="topologyName">Name of the overlay results topology.</param>
        /// <param name="topologyDescription">Description of the overlay results topology.</param>
        /// <param name="resultDataTable">The table to hold the overly result attributes</param>
        public void Identity(TopologyModel overlayTopology, string topologyName, string topologyDescription, ObjectDataTable resultDataTable)
        {
            Identity(overlayTopology, topologyName, topologyDescription, resultDataTable, (OverlayDataCollection) null, (OverlayDataCollection) null);
        }
        /// <summary>
        /// Erases overlays with this topology(sourceTopology).
        /// </summary>
        /// <param name="overlayTopology">The overlay topology doing the overlaying.</param>
        /// <param name="topologyName">Name of the overlay results topology.</param>
        /// <param name="topologyDescription">Description of the overlay results topology.</param>
        /// <param name="resultDataTable">The table to hold the overly result attributes</param>
        /// <param name="sourceData">UserData pointer for writing the table and field properties of overlay results.</param>

        public void Erase(TopologyModel overlayTopology, string topologyName, string topologyDescription, ObjectDataTable resultDataTable, OverlayDataCollection sourceData)
        {
            Erase(overlayTopology, topologyName, topologyDescription, resultDataTable, sourceData, (OverlayDataCollection) null);
        }
        /// <summary>
        /// Erases overlays with this topology(sourceTopology).
        /// </summary>
        /// <param name="overlayTopology">The overlay topology doing the overlaying.</param>
        /// <param name="topologyName">Name of the overlay results topology.</param>
        /// <param name="topologyDescription">Description of the overlay results topology.</param>
        /// <param name="resultDataTable">The table to hold the overly result attributes</param>
        public void Erase(TopologyModel overlayTopology, string topologyName, string topologyDescription, ObjectDataTable resultDataTable)
        {
            Erase(overlayTopology, topologyName, topologyDescription, resultDataTable, (OverlayDataCollection) null, (OverlayDataCollection) null);
        }
        /// <summary>
        /// Clips overlays with this topology(sourceTopology).
        /// </summary>
        /// <param name="overlayTopology">The overlay topology doing the overlaying.</param>
        /// <param name="topologyName">Name of the overlay results topology.</param>
        /// <param name="topologyDescription">Description of the overlay results topology.</param>
        /// <param name="resultDataTable">The table to hold the overly result attributes</param>
        /// <param name="sourceData">UserData pointer for writing the table and field properties of overlay results.</param>

        public void Clip(TopologyModel overlayTopology, string topologyName, string topologyDescription, ObjectDataTable resultDataTable, OverlayDataCollection sourceData)
        {
            Clip(overlayTopology, topologyName, topologyDescription, resultDataTable, sourceData, (OverlayDataCollection) null);
        }
        /// <summary>
        /// Clips overlays with this topology(sourceTopology).
        /// </summary>
        /// <param name="overlayTopology">The overlay topology doing the overlaying.</param>
        /// <param name="topologyName">Name of the overlay results topology.</param>
        /// <param name="topologyDescription">Description of the overlay results topology.</param>
        /// <param name="resultDataTable">The table to hold the overly result attributes</param>
        public void Clip(TopologyModel overlayTopology, string topologyName, string topologyDescription, ObjectDataTable resultDataTable)
        {
            Clip(overlayTopology, topologyName, topologyDescription, resultDataTable, (OverlayDataCollection) null, (OverlayDataCollection) null); 
        }
        /// <summary>
        /// Pastes overlays with this topology(sourceTopology).
        /// </summary>
        /// <param name="overlayTopology">The overlay topology doing the overlaying.</param>
        /// <param name="topologyName">Name of the overlay results topology.</param>
        /// <param name="topologyDescription">Description of the overlay results topology.</param>
        /// <param name="resultDataTable">The table to hold the overly result attributes</param>
        /// <param name="sourceData">UserData pointer for writing the table and field properties of overlay results.</param>

        public void Paste(TopologyModel overlayTopology, string topologyName, string topologyDescription, ObjectDataTable resultDataTable, OverlayDataCollection sourceData)
        {
            Paste(overlayTopology, topologyName, topologyDescription, resultDataTable, sourceData, (OverlayDataCollection) null);
        }
        /// <summary>
        /// Pastes overlays with this topology(sourceTopology).
        /// </summary>
        /// <param name="overlayTopology">The overlay topology doing the overlaying.</param>
        /// <param name="topologyName">Name of the overlay results topology.</param>
        /// <param name="topologyDescription">Description of the overlay results topology.</param>
        /// <param name="resultDataTable">The table to hold the overly result attributes</param>
        public void Paste(TopologyModel overlayTopology, string topologyName, string topologyDescription, ObjectDataTable resultDataTable)
        {
            Paste(overlayTopology, topologyName, topologyDescription, resultDataTable, (OverlayDataCollection) null, (OverlayDataCollection) null);
        }
        /// <summary>
        /// On disposal, the four storages are cleared, every collection handed out by GetPolygons,
        /// GetFullEdges and GetNodes is disposed, and then the base releases the native topology.
        /// The base call sits in finally so it runs even if a clear or child dispose throws.
        /// </summary>
        unsafe protected sealed override void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                try
                {
                    #region Unmanaged Code

                    if (!IsDisposed)
                    {
                        // The storages are cleared before the child collections are disposed and
                        // the list is emptied.
                        Module1.ClearPolygonStorage(m_Polygon);
                        Module1.ClearFullEdgeStorage(m_FullEdge);
                        Module1.ClearHalfEdgeStorage(m_HalfEdge);
                        Module1.ClearNodeStorage(m_Node);

                        {
                            int temp6;
                            int temp23;
                            IDisposable temp25;
                            // The count is read once before the loop, so the loop covers only the
                            // entries present when disposal began. Null entries are skipped.
                            temp23 = (int) m_aDisposed.Count;
                            temp6 = (int) 0;
                            if(temp6 < temp23)
                            {
                                do
                                {
                                    temp25 = (IDisposable) m_aDisposed[temp6];
                                    if(temp25 != null)
                                    {
                                        temp25.Dispose();
                                    }

                                temp6 = temp6 + 1;
                                } while(temp6 < temp23);
                            }

                        }

                        // Emptying the list drops the references so the children are not disposed
                        // again.
                        m_aDisposed.Clear();
                    }
                    GC.KeepAlive(this);
                    #endregion
                }
                finally
                {
                    // Passing true lets the base release the native topology deterministically.
                    base.Dispose(true);
                }
            }
            else
            {
                // On the finalizer path the child wrappers are not touched, because they may
                // already have been finalized. Only this object's native storages are released
                // here.
                try
                {
                    #region Unmanaged Code

                    if (!IsDisposed)
                    {
                        m_aDisposed.Clear();
                        Module1.ReleaseNodeIteratorHandle(m_Polygon);
                        Module1.ReleaseEdgeIteratorHandle(m_FullEdge);
                        Module1.ReleaseRecordIteratorHandle(m_HalfEdge);
                        Module1.ReleaseSequenceIteratorHandle(m_Node);

                        // Each storage is freed only when its pointer is non-null: its root is
                        // destroyed first, then its memory is deleted.
                        NativePolygonStorage* temp7 = m_Polygon;
                        if(temp7 != null)
                        {
                            Module1.DestroyRootNodeD((NativePolygonStore*) temp7);
                            Module1.delete((void*) temp7, 16ul);
                        }

                        NativeFullEdgeStorage* temp8 = m_FullEdge;
                        if(temp8 != null)
                        {
                            Module1.DestroyRootNodeC((NativeFullEdgeStore*) temp8);
                            Module1.delete((void*) temp8, 16ul);
                        }

                        NativeHalfEdgeStorage* temp6 = m_HalfEdge;
                        if(temp6 != null)
                        {
                            Module1.DestroyRootNodeB((NativeHalfEdgeStore*) temp6);
                            Module1.delete((void*) temp6, 16ul);
                        }

                        NativeNodeStorage* temp5 = m_Node;
                        if(temp5 != null)
                        {
                            Module1.DestroyRootNodeA((NativeNodeStore*) temp5);
                            Module1.delete((void*) temp5, 16ul);
                        }
                    }
                    GC.KeepAlive(this);
                    #endregion
                }
                finally
                {
                    base.Dispose(false);
                }
            }
        }

    }
}
