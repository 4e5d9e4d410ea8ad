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
	/// Provides data for the DrawingToBeAttached event. The AliasPath property of this class can be used to obtain the path being 
	/// attached. If the ContinueAttach property of this class is set to false, a drawing will 
	/// not be allowed to be attached.
	/// </summary>
	/// <include file="ManagedMapAPI-doc.xml" path="Wrapper[@name='DrawingToBeAttachedEventArgs']/remarks" />
	public class DrawingToBeAttachedEventArgs : EventArgs
	{
		private string m_psAliasPath;
		private bool m_continueAttach;

		/// <summary>
		/// ContinueAttach starts as true, so the attach goes ahead unless some handler sets it to
		/// false.
		/// </summary>
		public DrawingToBeAttachedEventArgs(String aliasPath)
		{
			m_psAliasPath = aliasPath;
			m_continueAttach = true;
		}

		public string AliasPath { get { return m_psAliasPath; } }

		/// <summary>
		/// Handlers share one instance, so the last value written decides the outcome.
		/// </summary>
		public bool ContinueAttach { get {return m_continueAttach;} set {m_continueAttach = value;} }
	}
}
