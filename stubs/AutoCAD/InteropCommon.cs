// Stand-in for the host's COM enum (Autodesk.AutoCAD.Interop.Common) part 002 casts overlay column types to.
namespace Autodesk.AutoCAD.Interop.Common { public enum EDataType { } }
