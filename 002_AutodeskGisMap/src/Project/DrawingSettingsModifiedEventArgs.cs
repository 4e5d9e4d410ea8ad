/*
 * Carries the AttachedDrawing whose settings changed. The reference is set once in the constructor
 * and exposed read-only, so handlers see the raiser's object, null included.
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
	/// Provides data about the DrawingSettingsModified event.
	/// </summary>
	/// <include file="ManagedMapAPI-doc.xml" path="Wrapper[@name='DrawingSettingsModifiedEventArgs']/remarks" />
	public class DrawingSettingsModifiedEventArgs : EventArgs
	{
		private AttachedDrawing m_pAttDwg;

		public DrawingSettingsModifiedEventArgs(AttachedDrawing attachedDwg)
		{
			m_pAttDwg = attachedDwg;
		}

		public AttachedDrawing AttachedDrawing { get { return m_pAttDwg; } }
	};
}
