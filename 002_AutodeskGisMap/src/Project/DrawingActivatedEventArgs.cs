/*
 * Carries the AttachedDrawing for a drawing-activated event. The reference is set once in the
 * constructor and only read afterwards, so handlers see whatever object was passed in, null
 * included.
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
	/// Provides data for the DrawingActivated event.
	/// </summary>
	/// <include file="ManagedMapAPI-doc.xml" path="Wrapper[@name='DrawingActivatedEventArgs']/remarks" />
	public class DrawingActivatedEventArgs : EventArgs
	{
		private AttachedDrawing m_pAttDwg;

		public DrawingActivatedEventArgs(AttachedDrawing attachedDwg)
		{
			m_pAttDwg = attachedDwg;
		}

		public AttachedDrawing AttachedDrawing { get { return m_pAttDwg; } }
	};
}
