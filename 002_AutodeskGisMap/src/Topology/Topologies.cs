/*
 * Caches TopologyModel wrappers by name in a Hashtable. The indexer opens a model on first request
 * once Exists confirms the name. The Create overloads build a new topology, close it and cache its
 * wrapper, and Dispose disposes every cached wrapper once. The shorter Create overloads fill in a
 * tolerance of 0.01 and a default set of create options.
 */
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Geometry;
using Autodesk.AutoCAD.Runtime;
using System;
using System.Collections;
using System.Runtime.InteropServices;

namespace Autodesk.Gis.Map.Topology
{
	public sealed partial class Topologies : System.IDisposable
	{
		/// <summary>
		/// Maps names to TopologyModel wrappers. Create and the indexer add entries, and the
		/// indexer evicts a name it finds no longer exists.
		/// </summary>
		private Hashtable m_htTopologies;

		/// <summary>
		/// Set after the first release, so later Dispose calls skip the release loop.
		/// </summary>
		private bool m_bDisposed;

		internal Topologies()
		{
			m_htTopologies = new Hashtable();
			m_bDisposed = false;
		}

		/// <summary>
		/// Only the disposing path releases the cached models; a false argument does nothing.
		/// </summary>
		protected void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			if (disposing)
			{
				ReleaseTopologies();
			}
		}

		public void Dispose()
		{
			Dispose(true);
			GC.SuppressFinalize(this);
			GC.KeepAlive(this);
		}

		private void ReleaseTopologies()
		{
			if (!m_bDisposed)
			{
				IDictionaryEnumerator enumerator = m_htTopologies.GetEnumerator();
				if (enumerator.MoveNext())
				{
					do
					{
						object value = ((DictionaryEntry)enumerator.Current).Value;
						IDisposable disposable = (IDisposable)value;
						if (disposable != null)
						{
							disposable.Dispose();
						}
					}
					while (enumerator.MoveNext());
				}
				m_htTopologies.Clear();
				m_bDisposed = true;
			}
		}

		/// <summary>
		/// On a cache miss, the name must pass Exists before a wrapper is made and cached. On a
		/// hit, Exists is checked again; if the name has gone, its entry is removed and its wrapper
		/// disposed before the exception is thrown. Unknown and vanished names therefore both raise
		/// the same IndexOutOfRangeException.
		/// </summary>
		public Autodesk.Gis.Map.Topology.TopologyModel this[string i]
		{
			get
			{
				object obj = null;
				if (m_htTopologies.Contains(i))
				{
					obj = m_htTopologies[i];
				}
				Autodesk.Gis.Map.Topology.TopologyModel result;
				if (obj == null)
				{
					if (!Exists(i))
					{
						throw new IndexOutOfRangeException();
					}
					result = new Autodesk.Gis.Map.Topology.TopologyModel(i);
					m_htTopologies.Add(i, result);
				}
				else
				{
					if (!Exists(i))
					{
						m_htTopologies.Remove(i);
						IDisposable disposable = (IDisposable)obj;
						if (disposable != null)
						{
							disposable.Dispose();
						}
						throw new IndexOutOfRangeException();
					}
					result = (Autodesk.Gis.Map.Topology.TopologyModel)obj;
				}
				GC.KeepAlive(this);
				return result;
			}
		}

		/// <summary>
		/// The model is created and closed before it is cached. If its Create throws, nothing is
		/// added, and Hashtable.Add throws ArgumentException when the name is already cached.
		/// </summary>
		public void Create(string name, ObjectIdCollection edges, ObjectIdCollection nodes, ObjectIdCollection centroids, Autodesk.Gis.Map.Topology.TopologyTypes type, Autodesk.Gis.Map.Topology.CreateOptions createOptions, double tolerance)
		{
			Autodesk.Gis.Map.Topology.TopologyModel topologyModel = new Autodesk.Gis.Map.Topology.TopologyModel(name);
			topologyModel.Create(edges, nodes, centroids, type, createOptions, tolerance);
			topologyModel.Close();
			m_htTopologies.Add(name, topologyModel);
			GC.KeepAlive(this);
		}

		/// <summary>
		/// Fills in a tolerance of 0.01.
		/// </summary>
		public void Create(string name, ObjectIdCollection edges, ObjectIdCollection nodes, ObjectIdCollection centroids, Autodesk.Gis.Map.Topology.TopologyTypes type, Autodesk.Gis.Map.Topology.CreateOptions createOptions)
		{
			Create(name, edges, nodes, centroids, type, createOptions, 0.01);
		}

		/// <summary>
		/// Defaults to StopAtMultipleCentroid, IgnoreIncompleteArea and UsePersistentMarkers
		/// combined, with a tolerance of 0.01.
		/// </summary>
		public void Create(string name, ObjectIdCollection edges, ObjectIdCollection nodes, ObjectIdCollection centroids, Autodesk.Gis.Map.Topology.TopologyTypes type)
		{
			Create(name, edges, nodes, centroids, type, Autodesk.Gis.Map.Topology.CreateOptions.StopAtMultipleCentroid | Autodesk.Gis.Map.Topology.CreateOptions.IgnoreIncompleteArea | Autodesk.Gis.Map.Topology.CreateOptions.UsePersistentMarkers, 0.01);
		}

		/// <summary>
		/// Follows the same create, close and cache order as the edge, node and centroid overload,
		/// but builds from a single geometry collection.
		/// </summary>
		public void Create(string name, ObjectIdCollection geometry, Autodesk.Gis.Map.Topology.TopologyTypes type, Autodesk.Gis.Map.Topology.CreateOptions createOptions, double tolerance)
		{
			Autodesk.Gis.Map.Topology.TopologyModel topologyModel = new Autodesk.Gis.Map.Topology.TopologyModel(name);
			topologyModel.Create(geometry, type, createOptions, tolerance);
			topologyModel.Close();
			m_htTopologies.Add(name, topologyModel);
			GC.KeepAlive(this);
		}

		public void Create(string name, ObjectIdCollection geometry, Autodesk.Gis.Map.Topology.TopologyTypes type, Autodesk.Gis.Map.Topology.CreateOptions createOptions)
		{
			Create(name, geometry, type, createOptions, 0.01);
		}

		/// <summary>
		/// Uses the same default options and tolerance as the other three-argument overload.
		/// </summary>
		public void Create(string name, ObjectIdCollection geometry, Autodesk.Gis.Map.Topology.TopologyTypes type)
		{
			Create(name, geometry, type, Autodesk.Gis.Map.Topology.CreateOptions.StopAtMultipleCentroid | Autodesk.Gis.Map.Topology.CreateOptions.IgnoreIncompleteArea | Autodesk.Gis.Map.Topology.CreateOptions.UsePersistentMarkers, 0.01);
		}
	}
}
