/*
 * Exposes the error stack's entries by count and index. Each indexed read wraps the native entry
 * pointer in a new ErrorEntry, passing false as its second argument.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.Gis.Map.Constants;

namespace Autodesk.Gis.Map
{
	public sealed unsafe partial class ErrorStack
	{
		public int EntriesCount => Module1.Items(GetImpObj()).Count;
		public ErrorEntry this[int i] => new ErrorEntry((IntPtr)Module1.Items(GetImpObj())[i], false);
	}
}
