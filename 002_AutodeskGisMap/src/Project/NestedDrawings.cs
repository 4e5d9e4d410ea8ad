namespace Autodesk.Gis.Map.Project
{
	/// <summary>
	/// Provides a mechanism for iterating through attached drawings that are nested 
	/// within another already-attached drawing.
	/// </summary>
	/// <include file="ManagedMapAPI-doc.xml" path="Wrapper[@name='NestedDrawings']/remarks" />
	public sealed class NestedDrawings
	{
		private AttachedDrawing host;
		private bool isDirect;

		/// <summary>
		/// isDirect chooses between only the direct children of host and all of its nested
		/// drawings.
		/// </summary>
		internal NestedDrawings(AttachedDrawing host, bool isDirect) 
		  { this.host = host; this.isDirect = isDirect; }

		private NestedDrawings() {}

		
	}
}
