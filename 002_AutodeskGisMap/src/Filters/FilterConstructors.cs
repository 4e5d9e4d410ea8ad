using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.Gis.Map.Constants;

namespace Autodesk.Gis.Map.Filters
{
	public sealed unsafe partial class BasicFilter { public BasicFilter() : this((IntPtr)Module1.NewObject<AcDbBasicFilter>(), true) { } internal BasicFilter(IntPtr p, bool autoDelete) : base(p, autoDelete) { basicFilter = GetImpObj(); } }
	public sealed unsafe partial class ObjectFilterGroup { public ObjectFilterGroup() : this((IntPtr)Module1.NewObject<AcDbObjectFilterGroup>(), true) { } internal ObjectFilterGroup(IntPtr p, bool autoDelete) : base(p, autoDelete) { objFilterGroup = (AcDbObjectFilterGroup*)UnmanagedObject; } }
}
