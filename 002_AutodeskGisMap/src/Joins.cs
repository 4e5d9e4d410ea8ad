// Joins the tree needs once: nint.ToPointer on net48, the mis-qualified Module1 holders, namespaces imported but never declared.
internal static class NintExtensions { internal static unsafe void* ToPointer(this nint p) => (void*)p; }
namespace Autodesk.Gis.Map.Topology { internal class Module1 : global::Module1 { } }
namespace Autodesk.Gis.Map.Ose { internal class Module1 : global::Module1 { } }
namespace Autodesk.Gis.Map.Internal { }
namespace Autodesk.Gis.Map.Enumerations { }
namespace Autodesk.Gis.Map.Extensions { }
namespace Autodesk.Gis.Map.Extensibility { }
namespace Autodesk.Gis.Map.Styles { }
namespace Autodesk.Gis.Map.Forms { }
namespace Autodesk.Gis.Map.Exceptions { }
namespace Autodesk.AutoCAD.ApplicationServices { }
namespace Autodesk.AutoCAD.EditorInput { }
namespace Autodesk.AutoCAD.DatabaseServices.Filters { }
namespace Autodesk.AutoCAD.Interop { }
