/*
 * Carries the AttachedDrawing for a drawing-attached event. The reference is stored once in the
 * constructor and exposed read-only, so handlers receive the raiser's object as is.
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
	/// Provides data for the DrawingAttached event.
	/// </summary>
	/// <include file="ManagedMapAPI-doc.xml" path="Wrapper[@name='DrawingAttachedEventArgs']/remarks" />
	public class DrawingAttachedEventArgs : EventArgs
	{
		private AttachedDrawing m_pAttDwg;

		public DrawingAttachedEventArgs(AttachedDrawing attachedDwg)
		{
			m_pAttDwg = attachedDwg;
		}

		public AttachedDrawing AttachedDrawing { get { return m_pAttDwg; } }
	};
}
