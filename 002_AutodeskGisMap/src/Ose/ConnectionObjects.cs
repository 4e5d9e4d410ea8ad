using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.Gis.Map.Constants;

namespace Autodesk.Gis.Map.Ose
{
	public sealed unsafe partial class Exporter { internal Exporter(Connection connection) : this((IntPtr)Module1.NewObject<AcMapOSEExport>(), true) => Module1.SetValue(GetImpObj(), "Connection", connection.UnmanagedObject); }
	public sealed unsafe partial class Importer { internal Importer(Connection connection) : this((IntPtr)Module1.NewObject<AcMapOSEImport>(), true) => Module1.SetValue(GetImpObj(), "Connection", connection.UnmanagedObject); }
	public sealed unsafe partial class MappingObject { internal MappingObject(Connection connection) : this((IntPtr)Module1.NewObject<AcMapOSEObject>(), true) => Module1.SetValue(GetImpObj(), "Connection", connection.UnmanagedObject); }
	public sealed unsafe partial class Project { internal Project(Connection connection) : this((IntPtr)Module1.NewObject<AcMapOSEProject>(), true) => Module1.SetValue(GetImpObj(), "Connection", connection.UnmanagedObject); }
	public sealed unsafe partial class Query { internal Query(Connection connection) : this((IntPtr)Module1.NewObject<AcMapOSEQuery>(), true) => Module1.SetValue(GetImpObj(), "Connection", connection.UnmanagedObject); }
}
