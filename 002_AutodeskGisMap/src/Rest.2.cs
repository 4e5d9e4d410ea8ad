using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.Gis.Map.Constants;

namespace Autodesk.Gis.Map.Annotation
{
	public partial struct AnnotationOverrides
	{
		internal bool IsEqualTo(AnnotationOverrides o) => Equals(rotationOverride, o.rotationOverride) && Equals(scaleFactorOverride, o.scaleFactorOverride) && Equals(colorOverride, o.colorOverride)
			&& layerOverride == o.layerOverride && linetypeOverride == o.linetypeOverride && Equals(lineweightOverride, o.lineweightOverride) && rotationExpressionOverride == o.rotationExpressionOverride
			&& scaleFactorExpressionOverride == o.scaleFactorExpressionOverride && colorExpressionOverride == o.colorExpressionOverride && layerExpressionOverride == o.layerExpressionOverride
			&& linetypeExpressionOverride == o.linetypeExpressionOverride && lineweightExpressionOverride == o.lineweightExpressionOverride && positionExpressionOverride == o.positionExpressionOverride;
	}
	public sealed partial class Annotations
	{
		internal bool IsAnnotationTemplate(ref string blockName, ObjectId id) { string n = Module1.AnnotationTemplateName(id); if (n == null) return false; blockName = n; return true; }
	}
}
namespace Autodesk.Gis.Map
{
	public sealed unsafe partial class ErrorStack
	{
		public int EntriesCount => Module1.Items(GetImpObj()).Count;
		public ErrorEntry this[int i] => new ErrorEntry((IntPtr)Module1.Items(GetImpObj())[i], false);
	}
}
namespace Autodesk.Gis.Map.Filters
{
	public sealed unsafe partial class BasicFilter { public BasicFilter() : base((IntPtr)Module1.NewObject<AcDbBasicFilter>(), true) { } internal BasicFilter(IntPtr p, bool autoDelete) : base(p, autoDelete) { } }
	public sealed unsafe partial class ObjectFilterGroup { public ObjectFilterGroup() : base((IntPtr)Module1.NewObject<AcDbObjectFilterGroup>(), true) { } internal ObjectFilterGroup(IntPtr p, bool autoDelete) : base(p, autoDelete) { } }
}
namespace Autodesk.Gis.Map.ImportExport
{
	public sealed unsafe partial class Exporter { public ExportResults Export(bool exportSelected) { Interop.CheckImportExportError(Module1.ExporterExport(GetImpObj(), exportSelected, out int n)); return new ExportResults(n, 0); } }
	public sealed unsafe partial class Importer { public ImportResults Import(bool useTransaction) { Interop.CheckImportExportError(Module1.ImporterImport(GetImpObj(), useTransaction, out uint n)); return new ImportResults(n, 0, false, 0, 0, 0, 0); } }
	public sealed unsafe partial class FormatCollection
	{
		public bool Done => Module1.PairDone(GetImpObj());
		public void Rewind() => Module1.PairRewind(GetImpObj());
		public void Step() => Module1.PairStep(GetImpObj());
		public void Get(ref Format format) => format = Done ? null : new Format((IntPtr)Module1.Items(GetImpObj())[Module1.GetValue<int>(GetImpObj(), "pos")], false);
		public Format Find(string name) { foreach (IntPtr p in Module1.Items(GetImpObj())) if (string.Equals(Module1.GetValue<string>((void*)p, "Name"), name, StringComparison.OrdinalIgnoreCase)) return new Format(p, false); return null; }
	}
}
namespace Autodesk.Gis.Map.MapBook
{
	public sealed unsafe partial class TreeNode
	{
		public void AddSibling(TreeNode sibling, bool before) { var l = Module1.Items(Module1.GetValue<IntPtr>(GetImpObj(), "Parent") is IntPtr p && p != IntPtr.Zero ? (void*)p : GetImpObj()); Module1.SetValue(sibling.GetImpObj(), "Parent", Module1.GetValue<IntPtr>(GetImpObj(), "Parent")); int i = l.IndexOf(UnmanagedObject); l.Insert(i < 0 ? l.Count : before ? i : i + 1, sibling.UnmanagedObject); }
		public void AddChild(TreeNode child, bool first) { var l = Module1.Items(GetImpObj()); Module1.SetValue(child.GetImpObj(), "Parent", UnmanagedObject); l.Insert(first ? 0 : l.Count, child.UnmanagedObject); }
	}
}
namespace Autodesk.Gis.Map.Ose
{
	public sealed unsafe partial class Exporter { internal Exporter(Connection connection) : this((IntPtr)Module1.NewObject<AcMapOSEExport>(), true) => Module1.SetValue(GetImpObj(), "Connection", connection.UnmanagedObject); }
	public sealed unsafe partial class Importer { internal Importer(Connection connection) : this((IntPtr)Module1.NewObject<AcMapOSEImport>(), true) => Module1.SetValue(GetImpObj(), "Connection", connection.UnmanagedObject); }
	public sealed unsafe partial class MappingObject { internal MappingObject(Connection connection) : this((IntPtr)Module1.NewObject<AcMapOSEObject>(), true) => Module1.SetValue(GetImpObj(), "Connection", connection.UnmanagedObject); }
	public sealed unsafe partial class Project { internal Project(Connection connection) : this((IntPtr)Module1.NewObject<AcMapOSEProject>(), true) => Module1.SetValue(GetImpObj(), "Connection", connection.UnmanagedObject); }
	public sealed unsafe partial class Query { internal Query(Connection connection) : this((IntPtr)Module1.NewObject<AcMapOSEQuery>(), true) => Module1.SetValue(GetImpObj(), "Connection", connection.UnmanagedObject); }
}
namespace Autodesk.Gis.Map.PE
{
	public partial class GeometryPE { protected internal GeometryPE(IntPtr p, bool autoDelete) : base(p, autoDelete) { } }
	public partial class QueryPE { protected internal QueryPE(IntPtr p, bool autoDelete) : base(p, autoDelete) { } }
}
namespace Autodesk.Gis.Map.Project
{
	public sealed unsafe partial class AttachedDrawing { public int GetNumInSaveSet(SaveSetObjectTypes type, bool countErased) => Module1.GetValue<int>(GetImpObj(), "SaveSet:" + type); }
}
namespace Autodesk.Gis.Map.Utilities
{
	public sealed unsafe partial class MapObjectId { internal MapObjectId(MapObjectId other, bool autoDelete) : base((IntPtr)Module1.CopyObject(other.GetImpObj()), autoDelete) { } }
}
