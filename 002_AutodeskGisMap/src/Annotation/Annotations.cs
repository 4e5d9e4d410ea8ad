/*
 * Passes calls from managed code to static functions on the native AcMapAnnotationManager and
 * converts the results back. Wrappers are turned into native pointers through UnmanagedObject, and
 * enums are cast by number. Because the calls are static, a setting such as the insert precedence
 * mode is not tied to one Annotations instance.
 */
using System;
using System.Runtime.CompilerServices;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Annotation
{
	[Wrapper("AcMapAnnotationManager")]
	public sealed partial class Annotations
	{
		internal Annotations()
		{
		}

		/// <summary>
		/// Builds a new AnnotationTemplate on each read when IsAnnotationTemplate accepts the id
		/// and supplies its block name; any other id throws IndexOutOfRangeException instead of
		/// returning null.
		/// </summary>
		public AnnotationTemplate this[ObjectId i]
		{
			get
			{
				string blockName = null;
				bool flag = this.IsAnnotationTemplate(ref blockName, i);
				if (flag)
				{
					return new AnnotationTemplate(blockName, i);
				}
				throw new IndexOutOfRangeException();
			}
		}

		[return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
		public unsafe bool IsAnnotationBlockReference(BlockReference blockReference)
		{
			AcDbBlockReference* blockRef = (AcDbBlockReference*)blockReference.UnmanagedObject.ToPointer();
			bool result = AcMapAnnotationManager.IsAnnotationBlockReference(blockRef);
			GC.KeepAlive(this);
			return result;
		}

		[return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
		public unsafe bool IsAnnotationText(AttributeDefinition attributeDefinition)
		{
			AcDbAttributeDefinition* attr = (AcDbAttributeDefinition*)attributeDefinition.UnmanagedObject.ToPointer();
			bool result = AcMapAnnotationManager.IsAnnotationText(attr);
			GC.KeepAlive(this);
			return result;
		}

		public unsafe void SetExpressionString(DBObject obj, AnnotationExpressionFields field, Expression expression)
		{
			void* dbObject = obj.UnmanagedObject.ToPointer();
			AcMapExpression* expr = (AcMapExpression*)expression.UnmanagedObject.ToPointer();
			// The native status goes to Interop.Check, which throws when it reports failure; field
			// is cast by number, so both enums must keep the same numbering.
			Autodesk.AutoCAD.Runtime.Interop.Check((int)AcMapAnnotationManager.SetExpressionString(expr, (AcDbObject*)dbObject, (AcMapAnnotationManager.eAnnotationExpressionFields)field));
		}

		public unsafe string TemplateNameBlockTableRecordPrefix
		{
			get
			{
				string result = new string(AcMapAnnotationManager.AnnotationTemplateNameBlockTableRecordPrefix());
				GC.KeepAlive(this);
				return result;
			}
		}

		public InsertPrecedenceMode SetAnnotationInsertPrecedenceMode(InsertPrecedenceMode newPrecedence)
		{
			AcMapAnnotationManager.eInsertPrecedenceMode tmp = AcMapAnnotationManager.SetAnnotationInsertPrecedenceMode((AcMapAnnotationManager.eInsertPrecedenceMode)newPrecedence);
			GC.KeepAlive(this);
			return (InsertPrecedenceMode)tmp;
		}
	}
}
