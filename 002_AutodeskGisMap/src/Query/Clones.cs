using System;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Query
{
	public unsafe partial class LocationBoundary { public object Clone() => DisposableWrapper.Create(GetType(), (IntPtr)Module1.CopyObject(GetImpObj()), true); }
	public unsafe partial class QueryUnit { public object Clone() => DisposableWrapper.Create(GetType(), (IntPtr)Module1.DeepCopy(GetImpObj()), true); }
}
