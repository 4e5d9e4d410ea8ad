namespace Autodesk.Gis.Map;

using Autodesk.AutoCAD.Geometry;
using Autodesk.AutoCAD.Runtime;

/// <summary>
/// Both entry points are empty, so loading or unloading the add-on does no work.
/// </summary>
public partial class ManagedMapApi : IExtensionApplication {
    public virtual void Initialize() {}
    public virtual void Terminate() {}
}
