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
	/// Provides data for the DrawingToBeActivated event. The AttachedDrawing
	/// property of this class can be used to obtain the AttachedDrawing object 
	/// that is about to be activated.
	/// If the ContinueActivate property of this class is set to false, a drawing will
	/// not be allowed to be activated.
	/// </summary>
	/// <include file="ManagedMapAPI-doc.xml" path="Wrapper[@name='DrawingToBeActivatedEventArgs']/remarks" />
	public class DrawingToBeActivatedEventArgs : EventArgs
	{
		private AttachedDrawing m_pAttDwg;
		private bool m_continueActivate;

		/// <summary>
		/// ContinueActivate starts as true, so the activation goes ahead unless some handler sets
		/// it to false.
		/// </summary>
		public DrawingToBeActivatedEventArgs(AttachedDrawing attachedDwg)
		{
			m_pAttDwg = attachedDwg;
			m_continueActivate = true;
		}

		public AttachedDrawing AttachedDrawing { get { return m_pAttDwg; } }

		/// <summary>
		/// Handlers share one instance, so the last value written wins.
		/// </summary>
		public bool ContinueActivate { get {return m_continueActivate;} set {m_continueActivate = value;} }
	}
}
