/*
 * Links map book tree nodes by setting a node's Parent value and inserting its pointer into the
 * right child list.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.Gis.Map.Constants;

namespace Autodesk.Gis.Map.MapBook
{
	public sealed unsafe partial class TreeNode
	{
		/// <summary>
		/// The sibling goes just before or after this node in the parent's list, or at the end if
		/// this node is not there. With no parent, this node's own list is used, and the sibling's
		/// Parent is set to zero.
		/// </summary>
		public void AddSibling(TreeNode sibling, bool before) { var l = Module1.Items(Module1.GetValue<IntPtr>(GetImpObj(), "Parent") is IntPtr p && p != IntPtr.Zero ? (void*)p : GetImpObj()); Module1.SetValue(sibling.GetImpObj(), "Parent", Module1.GetValue<IntPtr>(GetImpObj(), "Parent")); int i = l.IndexOf(UnmanagedObject); l.Insert(i < 0 ? l.Count : before ? i : i + 1, sibling.UnmanagedObject); }
		public void AddChild(TreeNode child, bool first) { var l = Module1.Items(GetImpObj()); Module1.SetValue(child.GetImpObj(), "Parent", UnmanagedObject); l.Insert(first ? 0 : l.Count, child.UnmanagedObject); }
	}
}
