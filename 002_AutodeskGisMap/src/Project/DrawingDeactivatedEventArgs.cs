/*
 * Carries the AttachedDrawing for a drawing-deactivated event. The reference is fixed when the
 * arguments are built and only read afterwards, so null passes through unchanged.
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
	/// Provides data about the DrawingDeactivated event.
	/// </summary>
	/// <include file="ManagedMapAPI-doc.xml" path="Wrapper[@name='DrawingDeactivatedEventArgs']/remarks" />
	public class DrawingDeactivatedEventArgs : EventArgs
	{
		private AttachedDrawing m_pAttDwg;

		public DrawingDeactivatedEventArgs(AttachedDrawing attachedDwg)
		{
			m_pAttDwg = attachedDwg;
		}

		public AttachedDrawing AttachedDrawing { get { return m_pAttDwg; } }
	};
}
