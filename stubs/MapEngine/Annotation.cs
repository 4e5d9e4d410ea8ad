// Stand-in for the native GIS engine: annotation.
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcDbAttributeDefinition { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcDbBlockReference { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcDbObject { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapAnnotationManager
{
	internal static char* AnnotationTemplateNameBlockTableRecordPrefix() => default;
	internal static bool IsAnnotationBlockReference(AcDbBlockReference* a0) => E.Get<bool>(a0, "AnnotationBlockReference");
	internal static bool IsAnnotationText(AcDbAttributeDefinition* a0) => E.Get<bool>(a0, "AnnotationText");
	internal static AcMapAnnotationManager.eInsertPrecedenceMode SetAnnotationInsertPrecedenceMode(AcMapAnnotationManager.eInsertPrecedenceMode a0) => default;
	internal static int SetExpressionString(AcMapExpression* a0, AcDbObject* a1, AcMapAnnotationManager.eAnnotationExpressionFields a2) => default;
	internal enum eAnnotationExpressionFields {  }
	internal enum eInsertPrecedenceMode {  }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapExpression { }
internal unsafe partial class Module1
{
	/// <summary>The annotation template name of a block definition, when it is one.</summary>
	internal static string AnnotationTemplateName(Autodesk.AutoCAD.DatabaseServices.ObjectId id) => E.Get<string>((void*)(IntPtr)id.OldId, "AnnotationTemplate");
}
