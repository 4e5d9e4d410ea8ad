using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.Gis.Map.Constants;

namespace Autodesk.Gis.Map.PE
{
	public partial class GeometryPE { protected internal GeometryPE(IntPtr p, bool autoDelete) : base(p, autoDelete) { } }
	public partial class QueryPE { protected internal QueryPE(IntPtr p, bool autoDelete) : base(p, autoDelete) { } }
}
