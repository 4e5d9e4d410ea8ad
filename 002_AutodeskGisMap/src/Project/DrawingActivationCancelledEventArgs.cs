/*
 * Carries the AttachedDrawing whose activation was cancelled. The reference is fixed at
 * construction and exposed read-only, so handlers get exactly the object the raiser supplied, null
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
	/// Provides data for the DrawingActivationCancelled event.
	/// </summary>
	/// <include file="ManagedMapAPI-doc.xml" path="Wrapper[@name='DrawingActivationCancelledEventArgs']/remarks" />
	public class DrawingActivationCancelledEventArgs : EventArgs
	{
		private AttachedDrawing m_pAttDwg;

		public DrawingActivationCancelledEventArgs(AttachedDrawing attachedDwg)
		{
			m_pAttDwg = attachedDwg;
		}

		public AttachedDrawing AttachedDrawing { get { return m_pAttDwg; } }
	};
}
