namespace Autodesk.Gis.Map.Project
{
	/// <summary>
	/// Provides object that enables you to iterate through normal-level attached 
	/// drawings or direct-level attached drawings.
	/// </summary>
	/// <include file="ManagedMapAPI-doc.xml" path="Wrapper[@name='AttachedDrawings']/remarks" />
	public sealed class AttachedDrawings
	{
		private DrawingSet host;
		private bool isDirect;

		/// <summary>
		/// isDirect chooses between the direct-level and the normal-level drawings of host.
		/// </summary>
		internal AttachedDrawings(DrawingSet host, bool isDirect) 
		  { this.host = host; this.isDirect = isDirect; }

		private AttachedDrawings() {}


		 }
}
