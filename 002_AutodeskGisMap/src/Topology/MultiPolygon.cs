/*
 * Declares an empty MultiPolygon class with only a public parameterless constructor.
 */
namespace Autodesk.Gis.Map.Topology
{
	public class MultiPolygon
	{
		public MultiPolygon() : base()
		{
		}
	}
}
