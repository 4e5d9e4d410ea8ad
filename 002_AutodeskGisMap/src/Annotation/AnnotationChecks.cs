/*
 * Compares two annotation override sets field by field, and asks whether an object id names an
 * annotation template, giving back the block name through a ref parameter.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.Gis.Map.Constants;

namespace Autodesk.Gis.Map.Annotation
{
	public partial struct AnnotationOverrides
	{
		/// <summary>
		/// The first fields go through static object.Equals, so two null values count as equal. The
		/// remaining fields use ==.
		/// </summary>
		internal bool IsEqualTo(AnnotationOverrides o) => Equals(rotationOverride, o.rotationOverride) && Equals(scaleFactorOverride, o.scaleFactorOverride) && Equals(colorOverride, o.colorOverride)
			&& layerOverride == o.layerOverride && linetypeOverride == o.linetypeOverride && Equals(lineweightOverride, o.lineweightOverride) && rotationExpressionOverride == o.rotationExpressionOverride
			&& scaleFactorExpressionOverride == o.scaleFactorExpressionOverride && colorExpressionOverride == o.colorExpressionOverride && layerExpressionOverride == o.layerExpressionOverride
			&& linetypeExpressionOverride == o.linetypeExpressionOverride && lineweightExpressionOverride == o.lineweightExpressionOverride && positionExpressionOverride == o.positionExpressionOverride;
	}
	public sealed partial class Annotations
	{
		/// <summary>
		/// blockName is written only when a name is found. On a null name the caller's value stays
		/// and false is returned.
		/// </summary>
		internal bool IsAnnotationTemplate(ref string blockName, ObjectId id) { string n = Module1.AnnotationTemplateName(id); if (n == null) return false; blockName = n; return true; }
	}
}
