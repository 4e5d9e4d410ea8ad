/*
 * Reserves a 32-byte sequential block for a native C++ class, naming only its first 8 bytes.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace Autodesk.Gis.Map.Filters
{
    [NativeCppClass, StructLayout(LayoutKind.Sequential, Size=32)]
    struct AcMgObjectFilter
    {
        long osz;
    }
}
