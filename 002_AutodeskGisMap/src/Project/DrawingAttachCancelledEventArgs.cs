/*
 * Carries the alias path of a drawing whose attachment was cancelled. The string is stored as
 * given and exposed read-only, so a null or empty path reaches handlers unchanged.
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
	/// Provides data about the DrawingAttachCancelled event.
	/// </summary>
	/// <include file="ManagedMapAPI-doc.xml" path="Wrapper[@name='DrawingAttachCancelledEventArgs']/remarks" />
	public class DrawingAttachCancelledEventArgs : EventArgs
	{
		private string m_psAliasPath;

		public DrawingAttachCancelledEventArgs(String aliasPath)
		{
			m_psAliasPath = aliasPath;
		}

		public string AliasPath { get { return m_psAliasPath; } }
	}
}
