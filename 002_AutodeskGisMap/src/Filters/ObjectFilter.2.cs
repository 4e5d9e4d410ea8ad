using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.Gis.Map.Constants;

namespace Autodesk.Gis.Map.Filters
{
	public sealed unsafe partial class BasicFilter { public BasicFilter() : base((IntPtr)Module1.NewObject<AcDbBasicFilter>(), true) { } internal BasicFilter(IntPtr p, bool autoDelete) : base(p, autoDelete) { } }
	public sealed unsafe partial class ObjectFilterGroup { public ObjectFilterGroup() : base((IntPtr)Module1.NewObject<AcDbObjectFilterGroup>(), true) { } internal ObjectFilterGroup(IntPtr p, bool autoDelete) : base(p, autoDelete) { } }
}
