/*
 * Carries the id, name and nesting level of a detached drawing as plain values rather than an
 * AttachedDrawing. All three are set once in the constructor and exposed read-only.
 */
using System;

using Autodesk.Gis.Map.Utilities;
using Autodesk.Gis.Map.ObjectData;
using Autodesk.AutoCAD.Geometry;
using Autodesk.AutoCAD.Colors;
using Autodesk.AutoCAD.Interop;
using Autodesk.AutoCAD.Interop.Common;

namespace Autodesk.Gis.Map.Project
{
	/// <summary>
	/// Provides data about the DrawingDetached event.
	/// </summary>
	/// <include file="ManagedMapAPI-doc.xml" path="Wrapper[@name='DrawingDetachedEventArgs']/remarks" />
	public class DrawingDetachedEventArgs : EventArgs
	{
		private MapId m_Id;
		private string m_psName;
		/// <summary>
		/// Stored exactly as passed, with no range check, so any int the raiser supplies reaches
		/// handlers.
		/// </summary>
		private int m_nNestedLevel;

		public DrawingDetachedEventArgs(MapId id, string name, int nestedLevel)
		{
			m_Id = id;
			m_psName = name;
			m_nNestedLevel = nestedLevel;
		}

		public MapId Id { get { return m_Id; } }

		public string Name { get { return m_psName; } }

		public int NestedLevel { get { return m_nNestedLevel; } }

	};
}
