// Stand-in for the native GIS engine: annotation.
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcDbAttributeDefinition { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcDbBlockReference { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcDbObject { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapAnnotationManager
{
	static char* s_prefix;
	internal const string Prefix = "ANNTEMPLATE_";
	internal static char* AnnotationTemplateNameBlockTableRecordPrefix() => s_prefix != null ? s_prefix : (s_prefix = (char*)Marshal.StringToHGlobalUni(Prefix));
	static eInsertPrecedenceMode s_mode;
	internal static bool IsAnnotationBlockReference(AcDbBlockReference* a0) => EngineStore.Get<bool>(a0, "AnnotationBlockReference");
	internal static bool IsAnnotationText(AcDbAttributeDefinition* a0) => EngineStore.Get<bool>(a0, "AnnotationText");
	internal static AcMapAnnotationManager.eInsertPrecedenceMode SetAnnotationInsertPrecedenceMode(AcMapAnnotationManager.eInsertPrecedenceMode a0) { var o = s_mode; s_mode = a0; return o; }
	/// <summary>
	/// Stores nothing and always returns 0 (eOk), so callers see success even though no expression
	/// is set on the object.
	/// </summary>
	internal static int SetExpressionString(AcMapExpression* a0, AcDbObject* a1, AcMapAnnotationManager.eAnnotationExpressionFields a2) => default;
	internal enum eAnnotationExpressionFields {  }
	internal enum eInsertPrecedenceMode {  }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapExpression { }
internal unsafe partial class Module1
{
	/// <summary>The annotation template name of a block definition of the active drawing (its ObjectId: the block's handle), when its name has the template prefix.</summary>
	internal static string AnnotationTemplateName(Autodesk.AutoCAD.DatabaseServices.ObjectId id)
	{
		foreach (Autodesk.AutoCAD.Interop.Common.AcadBlock b in ((Autodesk.AutoCAD.Interop.AcadDocument)EngineStore.Get<Autodesk.AutoCAD.ApplicationServices.Document>(DisplayEngine.Active(), "Document").AcadDocument).Blocks)
			if (Convert.ToInt64(b.Handle, 16) == id.OldId && b.Name.StartsWith(AcMapAnnotationManager.Prefix, StringComparison.OrdinalIgnoreCase)) return b.Name.Substring(AcMapAnnotationManager.Prefix.Length);
		return null;
	}
}
