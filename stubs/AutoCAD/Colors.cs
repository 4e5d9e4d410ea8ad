// Stand-in for the CAD host's Autodesk.AutoCAD.Colors.Color (a wrapper over a native colour).
using System;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.AutoCAD.Colors
{
    public sealed class Color : DisposableWrapper
    {
        public Color() { }
        internal Color(IntPtr p, bool a) : base(p, a) { }
    }
}
