namespace Autodesk.Gis.Map;

using Autodesk.AutoCAD.Geometry;
using Autodesk.AutoCAD.Runtime;

/// <summary>
/// Loading does no work; unloading tells the engine's session, which raises UnloadApp.
/// </summary>
public partial class ManagedMapApi : IExtensionApplication {
    public virtual void Initialize() {}
    public virtual void Terminate() { AcMapUnload(); }
}
